' Exposes the B2C-mode e-shop settings as typed properties, each kept in the Configuration(Of
' EshopV9B2CSpecific) base store under its own numeric key. The attributes control how each
' property appears in a property-grid editor and mark it as settable per branch. Catalog and
' search-field settings come from nested configuration objects built with Configuration(Of
' T).Inherit(Me). Most values go through the base GetValue and SetValue helpers. The disabled-mode
' HTML text instead calls ConfigurationRepository directly with this instance's IDBranch. Settings
' that share a name with B2B ones use different keys, so the two modes never overwrite each other.
Imports System.ComponentModel
Imports Ixleza.ERP.Common
Imports Ixleza.ERP.Entities.Search
Imports Ixleza.ERP.Ecommerce

Namespace Config.Global.Internet
''' Nastavení eshopu pro B2C režim.
<ConfigurableByBranch>
Public Class EshopV9B2CSpecific
    Inherits Configuration(Of EshopV9B2CSpecific)

    ''' <summary>
    ''' Takes no arguments and does no setup. Values are fetched by key each time a property is
    ''' read, and nothing is loaded up front.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' Tato property může být zděděna nebo přetížena pro konkrétní pobočku nebo skupinu poboček.
    <Browsable(True)>
    <ConfigurableByBranch>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    <DisplayName("Dostupné katalogy")>
    <Category("Katalogy")>
    <Description("")>
    Public ReadOnly Property AllowedCatalogs As EshopV9CatalogsB2C
        Get
            ' Calls Inherit(Me) on each read to get the B2C catalog settings. No field caches the
            ' result, and the property cannot be reassigned.
            Return Configuration(Of EshopV9CatalogsB2C).Inherit(Me)
        End Get
    End Property

    ''' Tato property může být zděděna nebo přetížena pro konkrétní pobočku nebo skupinu poboček.
    <Browsable(True)>
    <ConfigurableByBranch>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    <DisplayName("Hledací pole")>
    <Category("Katalogy")>
    <Description("")>
    Public ReadOnly Property SearchFieldOptions As EshopV9SearchFieldB2C
        Get
            ' Same Inherit(Me) pattern, for the B2C search-field options type.
            Return Configuration(Of EshopV9SearchFieldB2C).Inherit(Me)
        End Get
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit možnost změny expedování objednávky")>
    <Category("B2C")>
    <Description("")>
    Public Property IsOrderExpeditionStartDisplayedB2C As Boolean
        Get
            ' Key 8110951 pairs with 8110952 on the B2B side. The expedition-change flag is
            ' therefore set separately per mode.
            Return GetValueBoolean(8110951L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110951L, value)
        End Set
    End Property

    ''' zakazniky eshopu
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Středisko neregistrovaného zákazníka")>
    <Category("B2C")>
    <Description("Středisko, pod které bude zaregistrován nově příchozí zákazník")>
    <CustomEditor(CustomEditors.BranchSelectorEditor)>
    <CustomConverter(CustomConverters.BranchSelectorConverter)>
    Public Property EndUserBranch As Int32
        Get
            ' Branch ID stored under key 8110001 with a -1 fallback. The setter writes whatever
            ' integer it gets, and the editor attributes limit the choices in the grid.
            Return GetValueInteger(8110001L, -1)
        End Get
        Set(value As Int32)
            SetValueInteger(8110001L, value)
        End Set
    End Property

    ''' Default sklad pro neregistrovaného 
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Sklad neregistrovaného zákazníka")>
    <Category("B2C")>
    <Description("Sklad, který bude považován za hlavní sklad pro neregistrovaného zákazníka")>
    <CustomEditor(CustomEditors.WarehouseSelectorEditor)>
    <CustomConverter(CustomConverters.WarehouseSelectorConverter)>
    Public Property EndUserWarehouse As Int32
        Get
            ' Warehouse ID under key 8110002, also with -1 as the fallback. It is independent of
            ' EndUserBranch because neither accessor reads the other key.
            Return GetValueInteger(8110002L, -1)
        End Get
        Set(value As Int32)
            SetValueInteger(8110002L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Cenová hladina zákazníka po registraci")>
    <Category("B2C")>
    <Description("")>
    <CustomEditor(CustomEditors.PriceLevelSelectorEditor)>
    <CustomConverter(CustomConverters.PriceLevelSelectorConverter)>
    Public Property DefaultPriceLevel As Int32
        Get
            ' Price level falls back to 0, unlike the price area below, which falls back to -1.
            ' Keep each fallback with its own property when moving code.
            Return GetValueInteger(8110005L, 0)
        End Get
        Set(value As Int32)
            SetValueInteger(8110005L, value)
        End Set
    End Property

    ''' Výchozí cenová oblast
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Cenová oblast (region) zákazníka po registraci")>
    <Category("B2C")>
    <Description("")>
    <CustomEditor(CustomEditors.PriceAreasSelectorEditor)>
    <CustomConverter(CustomConverters.PriceAreasSelectorConverter)>
    Public Property DefaultPriceArea As Int32
        Get
            ' Price area applied after registration, key 8110006. The not-logged-in area further
            ' down uses a separate key, 8110237.
            Return GetValueInteger(8110006L, -1)
        End Get
        Set(value As Int32)
            Call SetValueInteger(8110006L, value)
        End Set
    End Property

    ''' zakazniky eshopu
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Cenová hladina nepřihlášeného zákazníka")>
    <Category("B2C")>
    <Description("")>
    <CustomEditor(CustomEditors.PriceLevelSelectorEditor)>
    <CustomConverter(CustomConverters.PriceLevelSelectorConverter)>
    Public Property DefaultPriceLevelNotAuthetified As Int32
        Get
            ' The not-logged-in price level is a separate setting from DefaultPriceLevel (key
            ' 8110236 against 8110005), though both fall back to 0.
            Return GetValueInteger(8110236L, 0)
        End Get
        Set(value As Int32)
            SetValueInteger(8110236L, value)
        End Set
    End Property

    ''' Výchozí cenová oblast
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Cenová oblast (region) nepřihlášeného zákazníka")>
    <Category("B2C")>
    <Description("")>
    <CustomEditor(CustomEditors.PriceAreasSelectorEditor)>
    <CustomConverter(CustomConverters.PriceAreasSelectorConverter)>
    Public Property DefaultPriceAreaNotAuthetified As Int32
        Get
            ' Pairs with DefaultPriceAreaNotAuthetified's level above. It has the same -1 fallback
            ' as DefaultPriceArea but its own key.
            Return GetValueInteger(8110237L, -1)
        End Get
        Set(value As Int32)
            Call SetValueInteger(8110237L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Povolit B2C režim")>
    <Category("B2C")>
    <Description("Umožní vstup pro neregistrované zákazníky")>
    Public Property B2CEnabled As Boolean
        Get
            ' Falls back to False. This class only stores the flag, and none of the other
            ' properties here check it before returning their values.
            Return GetValueBoolean(8110699L, False)
        End Get
        Set(value As Boolean)
            Call SetValueBoolean(8110699L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit možnost volby výběru dokladu")>
    <Category("B2C")>
    <Description("")>
    Public Property IsFinalDocumentTypeVisibleB2C As Boolean
        Get
            ' Falls back to True. The B2B twin uses key 8110900.
            Return GetValueBoolean(8110901L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110901L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit možnost volby typu objednávky")>
    <Category("B2C")>
    <Description("")>
    Public Property IsOrderTypeVisible As Boolean
        Get
            ' Has the same name as the B2B property but uses key 8110888 rather than 8110887, so
            ' each mode keeps its own value.
            Return GetValueBoolean(8110888L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110888L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Textová informace při zakázaném B2C režimu")>
    <Category("B2C")>
    <Description("")>
    <CustomEditor(CustomEditors.HTMLEditorLocalizable)>
    <CustomConverter(CustomConverters.HTMLConverterLocalizable)>
    Public Property B2CDisabledTextInformation As HTMLPage
        Get
            ' Unlike the other settings, this reads through ConfigurationRepository.GetValueHTML
            ' and passes Me.IDBranch explicitly, so the lookup uses this instance's branch. No
            ' fallback argument is passed.
            Return ConfigurationRepository.GetValueHTML(8110787L, Me.IDBranch)
        End Get
        Set(value As HTMLPage)
            ' Writes the HTMLPage under the same key and branch the getter reads. A change to
            ' either argument must be made in both accessors.
            ConfigurationRepository.SetValueHTML(8110787L, value, Me.IDBranch)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Email v objednávce je povinný")>
    <Category("B2C")>
    <Description("Email v objednávce pro fakturační je povinný")>
    Public Property IsEmailInOrderMandatoryB2C As Boolean
        Get
            ' Falls back to True, like the phone flag below. Key 8110774 is separate from the B2B
            ' key 8110772.
            Return GetValueBoolean(8110774L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110774L, value)
        End Set
    End Property

    ''' Telefon v objednávce je povinný
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Telefon v objednávce je povinný")>
    <Category("B2C")>
    <Description("Telefon v objednávce pro fakturační je povinný")>
    Public Property IsPhonenOrderMandatoryB2C As Boolean
        Get
            Return GetValueBoolean(8110775L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110775L, value)
        End Set
    End Property

    ''' konfiguraca chovani eshopu
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Při odeslání objednávky nabízet registraci")>
    <Category("Chování systému")>
    <Description("")>
    Public Property DefaultCheckedCustomerRegistrationState As Boolean
        Get
            ' Falls back to False. This flag and ForceCustomerRegistration use different keys,
            ' 8110510 and 8110503, and are not linked in this class.
            Return GetValueBoolean(8110510L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110510L, value)
        End Set
    End Property

    ''' konfiguraca chovani eshopu
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazení stavů skladů (množství)")>
    <Category("B2C")>
    <Description("")>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    Public Property DefaultStockViewType As StockViewTypes
        Get
            ' Integer under key 8110037 is cast to StockViewTypes with no check that it names a
            ' defined member. The B2B property of the same name uses key 8110137.
            Return CType(GetValueInteger(8110037L, 0), StockViewTypes)
        End Get
        Set(value As StockViewTypes)
            Call SetValueInteger(8110037L, value)
        End Set
    End Property

    ''' konfiguraca chovani eshopu
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazení stavů skladů (způsob)")>
    <Category("Skupina")>
    <Description("")>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    Public Property DefaultStockViewControl As StockControlTypes
        Get
            ' Fallback 1 is cast to StockControlTypes. The setter stores the enum's underlying
            ' number, so renumbering members changes the meaning of stored values.
            Return CType(GetValueInteger(8110039L, 1), StockControlTypes)
        End Get
        Set(value As StockControlTypes)
            Call SetValueInteger(8110039L, value)
        End Set
    End Property

    ''' Zobrazit průvodce rychlým výběrem vozidla
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit průvodce rychlým výběrem vozidla")>
    <Category("B2C")>
    <Description("")>
    Public Property ShowSelectVehicleWizardB2C As Boolean
        Get
            ' Key 8110722, against 8110723 for the B2B wizard flag. Both fall back to False.
            Return GetValueBoolean(8110722L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110722L, value)
        End Set
    End Property

    ''' Zobrazit průvodce rychlým výběrem kategorie univerzálních dílů
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit průvodce rychlým výběrem kategorie univerzálních dílů")>
    <Category("B2C")>
    <Description("")>
    Public Property ShowSelectUniversalPartsCategoryWizardB2C As Boolean
        Get
            Return GetValueBoolean(8110958L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110958L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit průvodce rychlým výběrem vozidla EBC")>
    <Category("B2C")>
    <Description("")>
    Public Property ShowSelectEBCUniversalCarsTreeWizardB2C As Boolean
        Get
            Return GetValueBoolean(8110903L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110903L, value)
        End Set
    End Property

    ''' Zobrazit výběr košíků
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit výběr z více nákupních košíků")>
    <Category("B2C")>
    <Description("")>
    Public Property ShowBasketSelectorB2C As Boolean
        Get
            ' Falls back to True, as does the price tooltip flag below.
            Return GetValueBoolean(8110796L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110796L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit tooltip při najetí myší nad cenu produktu")>
    <Category("B2C")>
    <Description("")>
    Public Property ShowPriceTooltipOnHoverB2C As Boolean
        Get
            Return GetValueBoolean(8110798L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110798L, value)
        End Set
    End Property

    ''' Zobrazit modul Blogu
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit modul blogu na hlavní stránce")>
    <Category("B2C")>
    <Description("")>
    Public Property ShowBlogModuleOnHomePage As Boolean
        Get
            Return GetValueBoolean(8110893L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110893L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Oblíbené značky výrobců vozidel v rychlém výběru vozidla")>
    <Category("B2C")>
    <Description("Zadejte ID výrobců. Oddělovač čárka nebo středník")>
    <CustomEditor(CustomEditors.ValueLongStringListEditor)>
    <CustomConverter(CustomConverters.ValueLongStringListConverter)>
    Public Property FavouriteManufacturersInSelectVehicleWizardB2C As String
        Get
            ' Stores the manufacturer ID list as one raw string, with an empty string as the
            ' fallback. The comma or semicolon separators are not split here, so readers must
            ' parse the text.
            Return GetValueString(8110790L, "")
        End Get
        Set(value As String)
            SetValueString(8110790L, value)
        End Set
    End Property

    ''' zobrazovani pouze nakupni ceny, zakaznikovi a ne cen se slevou
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit pouze nákupní cenu")>
    <Category("B2C")>
    <Description("")>
    Public Property IsPurchasePriceVisibleOnlyB2C As Boolean
        Get
            Return GetValueBoolean(8110725L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110725L, value)
        End Set
    End Property

    ''' metoda hledani
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Výchozí typ hledání")>
    <Category("B2C")>
    <Description("")>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    Public Property DefaultSearchMethod As SearchTypes
        Get
            ' CType applies no range check, and the fallback is 1. B2B uses key 8110728 for its
            ' own default search type.
            Return CType(GetValueInteger(8110727L, 1), SearchTypes)
        End Get
        Set(value As SearchTypes)
            ' The SearchTypes value widens implicitly to its integer for SetValueInteger.
            SetValueInteger(8110727L, value)
        End Set
    End Property

    ''' výchozí doprava
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Výchozí doprava (trasa)")>
    <Category("Nastavení podle způsobu provozu")>
    <Description("Platí pro neregistrovaného zákazníka nebo registrovaného zákazníka který nemá dopravu nastavenu v kartě")>
    <CustomEditor(CustomEditors.TransportSelectorEditor)>
    <CustomConverter(CustomConverters.TransportSelectorConverter)>
    Public Property DefaultTransportService As Int32
        Get
            ' Transport service ID with a -1 fallback. The Description says it applies when the
            ' customer card has no transport, but this property only stores the ID and does not
            ' make that choice itself.
            Return GetValueInteger(8110007L, -1)
        End Get
        Set(value As Int32)
            SetValueInteger(8110007L, value)
        End Set
    End Property

    'Nastaveni IC / DIC mandatory
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Povinné zadání IČ (při registraci firemního zákazníka)")>
    <Category("Uživatelské prostředí")>
    <Description("")>
    Public Property ICMandatory As Boolean
        Get
            ' IČ falls back to True (mandatory) and DIČ below falls back to False. The two flags
            ' are independent keys.
            Return GetValueBoolean(8110508L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110508L, value)
        End Set
    End Property
    'Nastaveni IC / DIC mandatory
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Povinné zadání DIČ (při registraci firemního zákazníka)")>
    <Category("Uživatelské prostředí")>
    <Description("")>
    Public Property DICMandatory As Boolean
        Get
            Return GetValueBoolean(8110509L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110509L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Registrovat nového zákazníka během B2C objednávky (automaticky)")>
    <Category("Chování systému")>
    <Description("")>
    Public Property ForceCustomerRegistration As Boolean
        Get
            ' Falls back to False. Setting it does not change
            ' DefaultCheckedCustomerRegistrationState or any other property here.
            Return GetValueBoolean(8110503L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110503L, value)
        End Set
    End Property

    ' OnlyLogedCustomer
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Povolit odeslání objednávky pouze s přihlášením")>
    <Category("Chování systému")>
    <Description("")>
    Public Property IsOrderOnlyWithLoginEnabled As Boolean
        Get
            ' Login-only ordering flag, stored under key 8110721 with a False fallback.
            Return GetValueBoolean(8110721L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110721L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit horní menu")>
    <Category("B2C")>
    <Description("")>
    Public Property ShowCustomMenuB2C As Boolean
        Get
            Return GetValueBoolean(8110830L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110830L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit slideshow")>
    <Category("B2C")>
    <Description("")>
    Public Property ShowSlideshowB2C As Boolean
        Get
            Return GetValueBoolean(8110832L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110832L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit košík")>
    <Category("B2C")>
    <Description("")>
    Public Property ShowBasketB2C As Boolean
        Get
            ' Last of the menu, slideshow and basket trio. It falls back to True, with key 8110834
            ' paired to 8110835 on the B2B side.
            Return GetValueBoolean(8110834L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110834L, value)
        End Set
    End Property

End Class

End Namespace
