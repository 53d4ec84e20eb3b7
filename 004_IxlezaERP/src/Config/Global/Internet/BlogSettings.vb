' Holds the per-branch blog settings in four Configuration classes: BlogSettings keeps the post
' date format and the read-more nofollow flag, and hands out the other three (blog main page,
' home-page module and category pages) as read-only sub-settings. Each simple property is a getter
' and setter over one numeric key through the inherited GetValue and SetValue helpers. The literal
' in each getter is the fallback, which the PostDateFormat Description calls the default. The
' three page classes share one shape (posts per page, view style and excerpt word count), but
' every property has its own key, so each page type is set independently.
Imports Ixleza.ERP.Entities

Namespace Config.Global.Internet

    ''' <summary>
    ''' The three sub-settings have no backing fields here; each property read calls
    ''' Configuration(Of T).Inherit with this instance, and this class does not cache the result.
    ''' </summary>
    <ConfigurableByBranch()>
    <System.ComponentModel.Browsable(True)>
    Public Class BlogSettings
        Inherits Configuration(Of BlogSettings)

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Nastavení úvodní stránky blogu")>
        <System.ComponentModel.Category("Blog settings")>
        <System.ComponentModel.Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property BlogMainPageSettings As BlogMainPageSettings
            Get
                ' Me is passed so the sub-settings are obtained in relation to this instance, and
                ' a new call is made on every read of the property.
                Return Configuration(Of BlogMainPageSettings).Inherit(Me)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Nastavení modulu hlavní stránky")>
        <System.ComponentModel.Category("Blog settings")>
        <System.ComponentModel.Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property BlogHomePageSettings As BlogHomePageSettings
            Get
                Return Configuration(Of BlogHomePageSettings).Inherit(Me)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Nastavení kategorie")>
        <System.ComponentModel.Category("Blog settings")>
        <System.ComponentModel.Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property BlogCategorySettings As BlogCategorySettings
            Get
                Return Configuration(Of BlogCategorySettings).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Kept as a plain string; nothing here checks that the stored text is a usable date
        ''' pattern.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Formát data u článku")>
        <System.ComponentModel.Category("Blog settings")>
        <System.ComponentModel.Description("Default: dd. MM. yyyy")>
        Public Property PostDateFormat As String
            Get
                ' Read and write share key 8110763; changing it on only one side would stop the
                ' getter from seeing what the setter stored.
                Return GetValueString(8110763, "dd. MM. yyyy")
            End Get
            Set(value As String)
                SetValueString(8110763, value)
            End Set
        End Property

        ''' <summary>
        ''' The display name marks this as a PREMIUM option for a nofollow read-more link on posts;
        ''' True is the getter's fallback, unlike the False fallbacks of every flag in the e-mail
        ''' settings.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("PREMIUM - Nastavit odkaz čti více u článku jako nofollow")>
        <System.ComponentModel.Category("Blog settings")>
        <System.ComponentModel.Description("")>
        Public Property IsSetNoFollowOnLinkReadMore As Boolean
            Get
                Return GetValueBoolean(8110975, True)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110975, value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Settings for the main blog page. BlogHomePageSettings and BlogCategorySettings repeat the
    ''' same three properties with the same fallbacks (5, 3, 25) but different keys, so a copy of
    ''' this class needs fresh keys to avoid sharing stored values.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <ConfigurableByBranch()>
    Public Class BlogMainPageSettings
        Inherits Configuration(Of BlogMainPageSettings)

        ''' <summary>
        ''' The setter passes any integer through without a range check, so this class does not
        ''' reject zero or negative values.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Počet článků na stránce")>
        <System.ComponentModel.Category("Blog mainpage settings")>
        <System.ComponentModel.Description("")>
        Public Property PostsPerPage As Integer
            Get
                Return GetValueInteger(8110764, 5)
            End Get
            Set(value As Integer)
                SetValueInteger(8110764, value)
            End Set
        End Property

        ''' <summary>
        ''' Stored as an integer: the getter's Integer result is converted implicitly to ViewModes
        ''' and the setter converts the enum back, so the stored number must match a ViewModes
        ''' member value; 3 is the fallback value.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Styl zobrazení stránky")>
        <System.ComponentModel.Category("Blog mainpage settings")>
        <System.ComponentModel.Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property Style As Entities.BlogCategory.ViewModes
            Get
                Return GetValueInteger(8110766, 3)
            End Get
            Set(value As Entities.BlogCategory.ViewModes)
                SetValueInteger(8110766, value)
            End Set
        End Property
        ''' <summary>
        ''' The display name reads as the number of words in the excerpt; 25 is the fallback and, as
        ''' with PostsPerPage, no range check is done here.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Počet slov v perexu")>
        <System.ComponentModel.Category("Blog mainpage settings")>
        <System.ComponentModel.Description("")>
        Public Property Excerpt As Integer
            Get
                Return GetValueInteger(8110914, 25)
            End Get
            Set(value As Integer)
                SetValueInteger(8110914, value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Settings for the blog module on the home page, stored under their own keys so they can
    ''' differ from the main blog page.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <ConfigurableByBranch()>
    Public Class BlogHomePageSettings
        Inherits Configuration(Of BlogHomePageSettings)

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Počet článků na stránce")>
        <System.ComponentModel.Category("Blog HomePage settings")>
        <System.ComponentModel.Description("")>
        Public Property PostsPerPage As Integer
            Get
                Return GetValueInteger(8110894, 5)
            End Get
            Set(value As Integer)
                SetValueInteger(8110894, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Styl zobrazení stránky")>
        <System.ComponentModel.Category("Blog HomePage settings")>
        <System.ComponentModel.Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property Style As Entities.BlogCategory.ViewModes
            Get
                ' Same integer-to-ViewModes conversion as the main page style, on this class's own
                ' key.
                Return GetValueInteger(8110895, 3)
            End Get
            Set(value As Entities.BlogCategory.ViewModes)
                SetValueInteger(8110895, value)
            End Set
        End Property
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Počet slov v perexu")>
        <System.ComponentModel.Category("Blog HomePage settings")>
        <System.ComponentModel.Description("")>
        Public Property Excerpt As Integer
            Get
                Return GetValueInteger(8110896, 25)
            End Get
            Set(value As Integer)
                SetValueInteger(8110896, value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Settings for blog category pages, with the same three properties and fallbacks as the other
    ''' page classes but separate keys.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <ConfigurableByBranch()>
    Public Class BlogCategorySettings
        Inherits Configuration(Of BlogCategorySettings)

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Počet článků na stránce")>
        <System.ComponentModel.Category("Blog Category settings")>
        <System.ComponentModel.Description("")>
        Public Property PostsPerPage As Integer
            Get
                Return GetValueInteger(8110765, 5)
            End Get
            Set(value As Integer)
                SetValueInteger(8110765, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Styl zobrazení stránky")>
        <System.ComponentModel.Category("Blog Category settings")>
        <System.ComponentModel.Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property Style As Entities.BlogCategory.ViewModes
            Get
                Return GetValueInteger(8110767, 3)
            End Get
            Set(value As Entities.BlogCategory.ViewModes)
                SetValueInteger(8110767, value)
            End Set
        End Property
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Počet slov v perexu")>
        <System.ComponentModel.Category("Blog Category settings")>
        <System.ComponentModel.Description("")>
        Public Property Excerpt As Integer
            Get
                ' Excerpt word count for category pages; the setter does no range check.
                Return GetValueInteger(8110913, 25)
            End Get
            Set(value As Integer)
                SetValueInteger(8110913, value)
            End Set
        End Property
    End Class

End Namespace
