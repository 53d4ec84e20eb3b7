' Builds the catalog settings tree. AllCatalogs gathers the configuration of each catalog or
' search service as read-only child objects, each fetched through Configuration(Of T).Inherit(Me).
' TecDoc in turn nests three data-source configurations, TecDOCAtos, TecDOCAmazon and
' TecDOCOffline, next to its own preferred-source switch, flags, URLs and navigation-tree
' profiles. Laximo holds certificate, login, language and view settings. Every leaf property
' follows one pattern, a fixed numeric key read by a typed GetValue call and written by the
' matching SetValue, so editing a key changes which stored value the property sees.
Imports System.ComponentModel
Imports Ixleza.ERP.Config
Imports Ixleza.ElvaLia.Config

Imports Ixleza.ElvaLia.Catalogs.TecDOC

Namespace Config.Global.Catalogs
    ''' <summary>
    ''' AllCatalogs stores no values of its own, since every member is a read-only property
    ''' returning a child configuration. A caller can change the settings inside a child, but this
    ''' class gives no way to replace the child object itself.
    ''' </summary>
    Public Class AllCatalogs
        Inherits Configuration(Of AllCatalogs)
        <DisplayName("TecDOC - Katalog a vyhedávač náhradních dílů")>
        <Category("")>
        <Description("TecAlliance GmbH (Německo)")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecDoc As TecDoc
            Get
                ' The getter runs on every access and passes this instance to Inherit; no child
                ' reference is cached here. The same holds for each sibling property below.
                Return Configuration(Of TecDoc).Inherit(Me)
            End Get
        End Property

        <DisplayName("Fulltext - Fulltextový vyhledávač")>
        <Category("")>
        <Description("Integrované řešení Ixleza")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Fulltext As FullText
            Get
                Return Configuration(Of FullText).Inherit(Me)
            End Get
        End Property

        <DisplayName("TecRMI - Servisní data k vozidlům")>
        <Category("")>
        <Description("TecAlliance GmbH (Německo)")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecRMI As TecRMI
            Get
                Return Configuration(Of TecRMI).Inherit(Me)
            End Get
        End Property

        <DisplayName("Laximo - Vyhledávání podle VIN")>
        <Category("")>
        <Description("Tovární katalogy výrobců automobilů s možností vyhledávání podle VIN (Ruská federace)")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Laximo As Laximo
            Get
                Return Configuration(Of Laximo).Inherit(Me)
            End Get
        End Property

        <DisplayName("Levam - Vyhledávání podle VIN")>
        <Category("")>
        <Description("Tovární katalogy výrobců automobilů s možností vyhledávání podle VIN (Ruská federace)")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Levam As Levam
            Get
                Return Configuration(Of Levam).Inherit(Me)
            End Get
        End Property

        <DisplayName("ACI - Karosářské díly")>
        <Category("")>
        <Description("Katalog karosářských dílů dodavatele ACI (Česká Republika)")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Aci As ACI
            Get
                Return Configuration(Of ACI).Inherit(Me)
            End Get
        End Property

        <DisplayName("Ixleza - Smart Search")>
        <Category("")>
        <Description("Služba inteligentního rozpoznávání vzorů hledání")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property SmartSearch As SmartSearch
            Get
                Return Configuration(Of SmartSearch).Inherit(Me)
            End Get
        End Property

    End Class
    ''' <summary>
    ''' TecDoc combines three source configurations, reached through read-only children in the same
    ''' way as AllCatalogs, with values it stores under its own keys.
    ''' </summary>
    Public Class TecDoc
        Inherits Configuration(Of TecDoc)

        <DisplayName("Konfigurace pro ATOS")>
        <Category("Zdroje dat")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ConfigureATOS As TecDOCAtos
            Get
                ' ConfigureATOS, ConfigureAmazon and ConfigureOffline are independent children.
                ' PrefferedSource below is stored separately, and nothing in this class ties its
                ' value to one of them.
                Return Configuration(Of TecDOCAtos).Inherit(Me)
            End Get
        End Property

        <DisplayName("Konfigurace pro AMAZON cloud")>
        <Category("Zdroje dat")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ConfigureAmazon As TecDOCAmazon
            Get
                Return Configuration(Of TecDOCAmazon).Inherit(Me)
            End Get
        End Property

        <DisplayName("Konfigurace OFF-LINE")>
        <Category("Zdroje dat")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ConfigureOffline As TecDOCOffline
            Get
                Return Configuration(Of TecDOCOffline).Inherit(Me)
            End Get
        End Property

        <DisplayName("Preferovaný zdroj dat")>
        <Category("Zdroje dat")>
        <Description("Preferovaný zdroj dat pro získávání informací o adílech a vozidlech")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property PrefferedSource As TecDocDataSource
            Get
                ' The fallback is 3, and CType does not verify that 3, or any other stored
                ' integer, names a TecDocDataSource member. The setter stores the enum through
                ' CInt.
                Return CType(Me.GetValueInteger(60005001, 3), TecDocDataSource)
            End Get
            Set(value As TecDocDataSource)
                Me.SetValueInteger(60005001, CInt(value))
            End Set
        End Property

        ''' <summary>
        ''' This property and UseTecDocInsideInformationSystem carry no DisplayName, Category or
        ''' Description, so a property grid lists them under their member names in its default
        ''' category.
        ''' </summary>
        Public Property UseBrandsFilter As Boolean
            Get
                Return Me.GetValueBoolean(60000005, False)
            End Get
            Set(value As Boolean)
                Me.SetValueBoolean(60000005, value)
            End Set
        End Property

        ''' <summary>Použije se TecDoc v prohlížeči katalogu podle Vin nebo WMI v informačním systému Ixleza</summary>
        Public Property UseTecDocInsideInformationSystem As Boolean
            Get
                Return Me.GetValueBoolean(60000006, False)
            End Get
            Set(value As Boolean)
                Me.SetValueBoolean(60000006, value)
            End Set
        End Property

        <DisplayName("On-Line (aktivace pro rozhraní IS)")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property ActiveTecDocAccessViaEshop As Boolean
            Get
                ' Keys 60000005 to 60000008 form one run, shared by the brand filter, the
                ' information-system flag, this switch and the eshop URL below.
                Return Me.GetValueBoolean(60000007, False)
            End Get
            Set(value As Boolean)
                Me.SetValueBoolean(60000007, value)
            End Set
        End Property

        ''' <summary>
        ''' The eshop URL is plain text with no grid attributes and no format check.
        ''' </summary>
        Public Property IxlezaEshopURL As String
            Get
                Return Me.GetValueString(60000008, "")
            End Get
            Set(value As String)
                Me.SetValueString(60000008, value)
            End Set
        End Property

        Public Property IxlezaCustomURL As String
            Get
                ' Key 60000108 is separate from IxlezaEshopURL's 60000008, so the two URLs are
                ' stored independently.
                Return Me.GetValueString(60000108, "")
            End Get
            Set(value As String)
                Me.SetValueString(60000108, value)
            End Set
        End Property

#Region "Navigation tree - profiles"

        ''' <summary>Profil hlavního stromu pro eshop</summary>
        <Category("Navigation tree")>
        <CustomEditor(CustomEditors.TecdocNavigationTreeSelectorEditor)>
        <CustomConverter(CustomConverters.TecdocNavigationTreeSelectorConverter)>
        Public Property NavigationTreeWeb As Integer
            Get
                ' Every navigation-tree profile is an integer id, edited through the
                ' TecdocNavigationTreeSelector editor and converter. Each falls back to -2 when
                ' read, and none is range-checked in this class.
                Return Me.GetValueInteger(60000115, -2)
            End Get
            Set(value As Integer)
                Me.SetValueInteger(60000115, value)
            End Set
        End Property

        ''' <summary>Profil hlavního stromu knihy normálií pro komerční vozidla</summary>
        <Category("Navigation tree")>
        <CustomEditor(CustomEditors.TecdocNavigationTreeSelectorEditor)>
        <CustomConverter(CustomConverters.TecdocNavigationTreeSelectorConverter)>
        Public Property NavigationTreeWebCommercialVehicles As Integer
            Get
                ' The commercial-vehicle and motorcycle profiles use keys 8110843 and 8110844,
                ' outside the 600001xx run used by the web and client profiles. Moving either key
                ' into that run would make the property read a different stored value.
                Return Me.GetValueInteger(8110843, -2)
            End Get
            Set(value As Integer)
                Me.SetValueInteger(8110843, value)
            End Set
        End Property

        ''' <summary>Profil hlavního stromu knihy normálií pro motocykly</summary>
        <Category("Navigation tree")>
        <CustomEditor(CustomEditors.TecdocNavigationTreeSelectorEditor)>
        <CustomConverter(CustomConverters.TecdocNavigationTreeSelectorConverter)>
        Public Property NavigationTreeWebMotorcycles As Integer
            Get
                Return Me.GetValueInteger(8110844, -2)
            End Get
            Set(value As Integer)
                Me.SetValueInteger(8110844, value)
            End Set
        End Property

        ''' <summary>Profil hlavního stromu pro klienta (používá se v kartě Komponenta a Produkt 3rd party) - tecdoc katalog simulace dodavatelského systému pro jejich nastavení.</summary>
        <Category("Navigation tree")>
        <CustomEditor(CustomEditors.TecdocNavigationTreeSelectorEditor)>
        <CustomConverter(CustomConverters.TecdocNavigationTreeSelectorConverter)>
        Public Property NavigationTreeClient As Integer
            Get
                Return Me.GetValueInteger(60000116, -2)
            End Get
            Set(value As Integer)
                Me.SetValueInteger(60000116, value)
            End Set
        End Property

        ''' <summary>Formulář Vyhledávání komponent a produktů - Obrácený postup stromem</summary>
        <DisplayName("Profil pro zobrazení obráceného půchodu stromem")>
        <Category("Navigation tree")>
        <Description("")>
        <CustomEditor(CustomEditors.TecdocNavigationTreeSelectorEditor)>
        <CustomConverter(CustomConverters.TecdocNavigationTreeSelectorConverter)>
        Public Property ReverseApproachTreeClient As Integer
            Get
                ' ReverseApproachTreeClient is the only profile with a DisplayName, so it is the
                ' only one whose grid caption differs from its member name.
                Return Me.GetValueInteger(8110916, -2)
            End Get
            Set(value As Integer)
                Me.SetValueInteger(8110916, value)
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' TecDOCAtos keeps the identity and locale settings for one data source: provider id, default
    ''' language, supported languages, country and country group. All of them sit under keys in the
    ''' 600000xx range.
    ''' </summary>
    Public Class TecDOCAtos
        Inherits Configuration(Of TecDOCAtos)

        <DisplayName("ID zákazníka")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property Provider As String
            Get
                ' Provider is a string that falls back to the text "0" rather than a number, so an
                ' unset id reads back as that text.
                Return Me.GetValueString(60000001, "0")
            End Get
            Set(value As String)
                Me.SetValueString(60000001, value)
            End Set
        End Property

        <DisplayName("Výchozí jazyk")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property Language As String
            Get
                ' The default language is stored apart from the Languages list, and nothing here
                ' checks that the default appears in that list.
                Return Me.GetValueString(60000002, "cs")
            End Get
            Set(value As String)
                Me.SetValueString(60000002, value)
            End Set
        End Property

        <DisplayName("Podporované jazyky")>
        <Category("Zdroje dat")>
        <Description("")>
        <CustomEditor(CustomEditors.ValueStringListEditor)>
        <CustomConverter(CustomConverters.ValueStringListConverter)>
        Public Property Languages As List(Of String)
            Get
                ' The list is read and written as a whole through GetValueStringList and
                ' SetValueStringList, which take no fallback argument, unlike the scalar getters.
                Return Me.GetValueStringList(60000092)
            End Get
            Set(value As List(Of String))
                Me.SetValueStringList(60000092, value)
            End Set
        End Property

        <DisplayName("Země")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property Country As String
            Get
                ' Country and CountryGroup fall back to fixed codes. Both are plain strings with
                ' no validation here.
                Return Me.GetValueString(60000003, "CZ")
            End Get
            Set(value As String)
                Me.SetValueString(60000003, value)
            End Set
        End Property

        <DisplayName("Země (skupina)")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property CountryGroup As String
            Get
                Return Me.GetValueString(60000004, "EG")
            End Get
            Set(value As String)
                Me.SetValueString(60000004, value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' TecDOCAmazon mirrors TecDOCAtos under keys in the 610000xx range, so the two sources keep
    ''' separate values. It also adds DocumentsUrl.
    ''' </summary>
    Public Class TecDOCAmazon
        Inherits Configuration(Of TecDOCAmazon)

        <DisplayName("ID zákazníka")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property Provider As String
            Get
                Return Me.GetValueString(61000001, "0")
            End Get
            Set(value As String)
                Me.SetValueString(61000001, value)
            End Set
        End Property

        <DisplayName("Výchozí jazyk")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property Language As String
            Get
                ' The language keys are laid out differently from TecDOCAtos. Here the default
                ' language is 61000092 and the list is 61000002, the reverse of the Atos pair
                ' 60000002/60000092, so keys cannot be copied one-for-one between the two classes.
                Return Me.GetValueString(61000092, "cs")
            End Get
            Set(value As String)
                Me.SetValueString(61000092, value)
            End Set
        End Property

        <DisplayName("Podporované jazyky")>
        <Category("Zdroje dat")>
        <Description("")>
        <CustomEditor(CustomEditors.ValueStringListEditor)>
        <CustomConverter(CustomConverters.ValueStringListConverter)>
        Public Property Languages As List(Of String)
            Get
                Return Me.GetValueStringList(61000002)
            End Get
            Set(value As List(Of String))
                Me.SetValueStringList(61000002, value)
            End Set
        End Property

        <DisplayName("Země")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property Country As String
            Get
                Return Me.GetValueString(61000003, "CZ")
            End Get
            Set(value As String)
                Me.SetValueString(61000003, value)
            End Set
        End Property

        <DisplayName("Země (skupina)")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property CountryGroup As String
            Get
                Return Me.GetValueString(61000004, "EG")
            End Get
            Set(value As String)
                Me.SetValueString(61000004, value)
            End Set
        End Property

        <DisplayName("Adresa souborů")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property DocumentsUrl As String
            Get
                ' DocumentsUrl is stored under 8110565, outside this class's 610000xx run.
                Return Me.GetValueString(8110565, "")
            End Get
            Set(value As String)
                Me.SetValueString(8110565, value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' TecDOCOffline holds its own default language, its supported-language list, and the server,
    ''' database name, login and password for its source. All of them use keys in the 600051xx
    ''' block.
    ''' </summary>
    Public Class TecDOCOffline
        Inherits Configuration(Of TecDOCOffline)

        <DisplayName("Výchozí jazyk")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property Language As String
            Get
                Return Me.GetValueString(60005184, "cs")
            End Get
            Set(value As String)
                Me.SetValueString(60005184, value)
            End Set
        End Property

        <DisplayName("Podporované jazyky")>
        <Category("Zdroje dat")>
        <Description("")>
        <CustomEditor(CustomEditors.ValueStringListEditor)>
        <CustomConverter(CustomConverters.ValueStringListConverter)>
        Public Property Languages As List(Of String)
            Get
                Return Me.GetValueStringList(60005185)
            End Get
            Set(value As List(Of String))
                Me.SetValueStringList(60005185, value)
            End Set
        End Property

        <DisplayName("Server")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property SourceOffLineServer As String
            Get
                Return Me.GetValueString(60005101, "")
            End Get
            Set(value As String)
                Me.SetValueString(60005101, value)
            End Set
        End Property

        <DisplayName("Název databáze")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property SourceOffLineDatabaseName As String
            Get
                Return Me.GetValueString(60005102, "")
            End Get
            Set(value As String)
                Me.SetValueString(60005102, value)
            End Set
        End Property

        <DisplayName("Uživatelské jméno")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property SourceOffLineLogin As String
            Get
                Return Me.GetValueString(60005103, "")
            End Get
            Set(value As String)
                Me.SetValueString(60005103, value)
            End Set
        End Property

        ''' <summary>
        ''' PasswordPropertyText(True) makes a property grid mask the value when it is displayed.
        ''' The value is still read and written as an ordinary string.
        ''' </summary>
        <PasswordPropertyText(True)>
        <DisplayName("Heslo")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property SourceOffLinePassword As String
            Get
                Return Me.GetValueString(60005104, "")
            End Get
            Set(value As String)
                Me.SetValueString(60005104, value)
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Laximo stores the certificate file name and password, login details, language code and
    ''' authentication mode as strings. It also holds two enum settings in the Laximo region, under
    ''' keys from 8110567 to 8110576 and 8110786.
    ''' </summary>
    Public Class Laximo
        Inherits Configuration(Of Laximo)

        <DisplayName("Název souboru certifikátu")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property CertificateFileName As String
            Get
                ' Only the file name is stored. This class neither locates nor opens the
                ' certificate file.
                Return Me.GetValueString(8110567, "")
            End Get
            Set(value As String)
                Me.SetValueString(8110567, value)
            End Set
        End Property

        <PasswordPropertyText(True)>
        <DisplayName("Heslo k certifikátu")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property CertificatePassword As String
            Get
                Return Me.GetValueString(8110568, "")
            End Get
            Set(value As String)
                Me.SetValueString(8110568, value)
            End Set
        End Property

        <DisplayName("Výchozí jazyk")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property LanguageCode As String
            Get
                ' LanguageCode falls back to cs, like the TecDoc sources, but it has its own key,
                ' so changing one language setting does not affect the others.
                Return Me.GetValueString(8110569, "cs")
            End Get
            Set(value As String)
                Me.SetValueString(8110569, value)
            End Set
        End Property

        <DisplayName("Login")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property Login As String
            Get
                Return Me.GetValueString(8110570, "")
            End Get
            Set(value As String)
                Me.SetValueString(8110570, value)
            End Set
        End Property

        <DisplayName("Password")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property Password As String
            Get
                Return Me.GetValueString(8110571, "")
            End Get
            Set(value As String)
                Me.SetValueString(8110571, value)
            End Set
        End Property

        <DisplayName("Způsob ověřování")>
        <Category("Zdroje dat")>
        <Description("")>
        Public Property AuthMode As String
            Get
                ' AuthMode is free text, and this class enforces no set of allowed values.
                Return Me.GetValueString(8110572, "")
            End Get
            Set(value As String)
                Me.SetValueString(8110572, value)
            End Set
        End Property

#Region "Laximo"
        <DisplayName("Výchozí zobrazení konstrukčních skupin")>
        <Category("Zdroje dat")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property DefaultViewMode As Ixleza.ERP.Entities.Laximo.VehicleDetail.ViewModes
            Get
                ' DefaultViewMode falls back to 0 and LaximoProductsCrossMethod falls back to 1.
                ' Both are cast with CType, which accepts integers that name no member, and both
                ' are stored back through CInt.
                Return CType(Me.GetValueInteger(8110576, 0), Ixleza.ERP.Entities.Laximo.VehicleDetail.ViewModes)
            End Get
            Set(value As Ixleza.ERP.Entities.Laximo.VehicleDetail.ViewModes)
                Me.SetValueInteger(8110576, CInt(value))
            End Set
        End Property

        <DisplayName("Způsob crossu produktů")>
        <Category("Zdroje dat")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property LaximoProductsCrossMethod As Ixleza.ERP.Entities.Laximo.AftermarketParts.CrossSources
            Get
                Return CType(Me.GetValueInteger(8110786, 1), Ixleza.ERP.Entities.Laximo.AftermarketParts.CrossSources)
            End Get
            Set(value As Ixleza.ERP.Entities.Laximo.AftermarketParts.CrossSources)
                Me.SetValueInteger(8110786, CInt(value))
            End Set
        End Property

#End Region
    End Class

End Namespace
