Namespace Config.Global.Internet

    ''' <summary>
    ''' Redirect, sitemap, blog and indexing options for the shop.
    ''' </summary>
    <ConfigurableByBranch()>
    <System.ComponentModel.Browsable(True)>
    Public Class OtherSettings
        Inherits Configuration(Of OtherSettings)

        ''' <summary>
        ''' Unlike EshopV9Privacy, this class itself is also marked Browsable(True). Each flag below
        ''' follows the same pattern: one numeric key shared by getter and setter, with the second
        ''' GetValueBoolean argument as the default.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Je stranka 404 přesměrována na stránka nenalezeno - PREMIUM")>
        <System.ComponentModel.Category("Other settings")>
        <System.ComponentModel.Description("")>
        Public Property IsRedirect404ToNotFoundPageEnabled As Boolean
            Get
                ' On by default. Nothing here stops this flag and IsRedirect404ToHomeEnabled from
                ' both being True.
                Return GetValueBoolean(8110927, True)
            End Get
            Set(value As Boolean)
                ' The getter reads back what is written to 8110927, so changing only one of the
                ' two keys would lose saved values.
                SetValueBoolean(8110927, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Je povoleno přesměrování - PREMIUM")>
        <System.ComponentModel.Category("Other settings")>
        <System.ComponentModel.Description("")>
        Public Property IsRedirectUrlEnabled As Boolean
            Get
                ' Off by default, so URL redirection stays inactive until it is set to True.
                Return GetValueBoolean(8110726, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110726, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Je stranka 404 přesměrována na home")>
        <System.ComponentModel.Category("Other settings")>
        <System.ComponentModel.Description("")>
        Public Property IsRedirect404ToHomeEnabled As Boolean
            Get
                ' Off by default, unlike the redirect to the not-found page.
                Return GetValueBoolean(8110756, False)
            End Get
            Set(value As Boolean)
                ' Its key 8110756 is separate from 8110927, so the two 404 redirects are stored
                ' and read independently.
                SetValueBoolean(8110756, value)
            End Set
        End Property

        ''' <summary>
        ''' The "- PREMIUM" suffix in the DisplayName is only label text. The getter returns the
        ''' stored or default value without checking anything else.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Zobrazení odkazu na soubor Sitemap.xml - PREMIUM")>
        <System.ComponentModel.Category("Other settings")>
        <System.ComponentModel.Description("")>
        Public Property IsSitemapLinkDisplayed As Boolean
            Get
                ' On by default, so the sitemap link is shown until this is set to False.
                Return GetValueBoolean(8110752, True)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110752, value)
            End Set
        End Property

        ''' <summary>
        ''' The property is ReadOnly with no setter, so blog options are changed through the object
        ''' that Inherit returns. The grid presents that object with the ExpandableClassConverter
        ''' named in CustomConverter.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Nastavení blogu - PREMIUM")>
        <System.ComponentModel.Category("Other settings")>
        <System.ComponentModel.Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property BlogSettings As BlogSettings
            Get
                ' Each read calls Inherit with this instance. Unlike SMTP in EshopV9Email, no
                ' field keeps the result.
                Return Configuration(Of BlogSettings).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Every key in this class starts with 8110, but none may repeat, because a repeat would
        ''' tie two settings to one stored value.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Zobrazit kategorii s veškerým zbožím skladem na hlavní stránce")>
        <System.ComponentModel.Category("Other settings")>
        <System.ComponentModel.Description("")>
        Public Property IsAllOnStockGoodsCategoryVisible As Boolean
            Get
                ' Off by default.
                Return GetValueBoolean(8110813, False)
            End Get
            Set(value As Boolean)
                ' Because the default is False, storing True is the only way to turn on the
                ' in-stock category.
                SetValueBoolean(8110813, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Indexovat produkty pouze skladem")>
        <System.ComponentModel.Category("Other settings")>
        <System.ComponentModel.Description("")>
        Public Property AreProductsOnlyOnStockIndexable As Boolean
            Get
                ' Off by default, so products that are out of stock are indexed too.
                Return GetValueBoolean(8110840, False)
            End Get
            Set(value As Boolean)
                ' Getter and setter share key 8110840.
                SetValueBoolean(8110840, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Indexovat stránky TecDocu stromu podle výrobce")>
        <System.ComponentModel.Category("Other settings")>
        <System.ComponentModel.Description("")>
        Public Property AreTecDocPagesByManufacturerIndexable As Boolean
            Get
                ' On by default.
                Return GetValueBoolean(8110915, True)
            End Get
            Set(value As Boolean)
                ' Storing False here is what turns off indexing of these pages, since otherwise
                ' the getter returns True.
                SetValueBoolean(8110915, value)
            End Set
        End Property

    End Class

End Namespace
