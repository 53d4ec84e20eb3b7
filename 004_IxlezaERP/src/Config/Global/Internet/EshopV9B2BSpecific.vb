' Exposes the B2B-mode e-shop settings as typed properties. Each property reads and writes one
' value in the Configuration(Of EshopV9B2BSpecific) base store under a fixed numeric key. The
' System.ComponentModel attributes decide how each property shows in a property-grid editor (name,
' category, custom editor and converter), and ConfigurableByBranch marks it as settable per
' branch. The two read-only properties hand back nested configuration objects through
' Configuration(Of T).Inherit(Me), so catalog and search-field settings are resolved from this
' instance. A property's getter and setter share one key, and no property reads another, so the
' settings can be read or written in any order.
Imports System.ComponentModel
Imports Ixleza.ERP.Common
Imports Ixleza.ERP.Entities.Search
Imports Ixleza.ERP.Ecommerce

Namespace Config.Global.Internet
''' Nastavení eshopu pro B2B režim.
<ConfigurableByBranch>
Public Class EshopV9B2BSpecific
    Inherits Configuration(Of EshopV9B2BSpecific)

    ''' <summary>
    ''' Takes no arguments and does no setup. All state is held behind the base class's GetValue and
    ''' SetValue calls, so this class keeps no fields of its own.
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
    Public ReadOnly Property AllowedCatalogs As EshopV9CatalogsB2B
        Get
            ' Builds the catalog settings from this instance by calling Inherit(Me) on every read.
            ' No field caches the result. Being ReadOnly, the object can only be changed through
            ' its own properties, not replaced.
            Return Configuration(Of EshopV9CatalogsB2B).Inherit(Me)
        End Get
    End Property

    ''' Tato property může být zděděna nebo přetížena pro konkrétní pobočku nebo skupinu poboček.
    <Browsable(True)>
    <ConfigurableByBranch>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    <DisplayName("Hledací pole")>
    <Category("Katalogy")>
    <Description("")>
    Public ReadOnly Property SearchFieldOptions As EshopV9SearchFieldB2B
        Get
            ' Follows the same Inherit(Me) pattern as AllowedCatalogs, for the B2B search-field
            ' options type.
            Return Configuration(Of EshopV9SearchFieldB2B).Inherit(Me)
        End Get
    End Property
    ''' zakazniky eshopu
    ''' Výchozí středisko pro registrovaného 
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Výchozí středisko registrovaného zákazníka")>
    <Category("B2B")>
    <Description("(platí pokud středisko zákazníka není nastavenov kartě zákazníka)")>
    <CustomEditor(CustomEditors.BranchSelectorEditor)>
    <CustomConverter(CustomConverters.BranchSelectorConverter)>
    Public Property DefaultCustomerBranch As Int32
        Get
            ' Key 8110003 is shared with the setter below, and -1 is passed as the fallback
            ' argument. Changing the key in only one accessor would make reads miss the values
            ' that were written.
            Return GetValueInteger(8110003L, -1)
        End Get
        Set(value As Int32)
            ' The branch ID is written as given. This class does no range or existence check,
            ' because the BranchSelector editor and converter attributes govern what the grid
            ' offers.
            SetValueInteger(8110003L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit možnost změny expedování objednávky")>
    <Category("B2B")>
    <Description("")>
    Public Property IsOrderExpeditionStartDisplayedB2B As Boolean
        Get
            ' Uses key 8110952, while the B2C twin IsOrderExpeditionStartDisplayedB2C uses
            ' 8110951. The two modes therefore keep separate flags.
            Return GetValueBoolean(8110952L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110952L, value)
        End Set
    End Property

    ''' Výchozí sklad pro registrovaného 
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Výchozí sklad registrovaného zákazníka")>
    <Category("B2B")>
    <Description("(platí pokud sklad zákazníka není nastavenov kartě zákazníka)")>
    <CustomEditor(CustomEditors.WarehouseSelectorEditor)>
    <CustomConverter(CustomConverters.WarehouseSelectorConverter)>
    Public Property DefaultCustomerWarehouse As Int32
        Get
            ' Same shape as DefaultCustomerBranch, but under its own key 8110004 with a -1
            ' fallback, so branch and warehouse are stored independently.
            Return GetValueInteger(8110004L, -1)
        End Get
        Set(value As Int32)
            SetValueInteger(8110004L, value)
        End Set
    End Property


    ''' zobrazovani pouze nakupni ceny, zakaznikovi a ne cen se slevou
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit pouze nákupní cenu")>
    <Category("B2B")>
    <Description("")>
    Public Property IsPurchasePriceVisibleOnly As Boolean
        Get
            ' Boolean read with False as the fallback. The B2C counterpart uses key 8110725, so
            ' the two flags do not affect each other.
            Return GetValueBoolean(8110514L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110514L, value)
        End Set
    End Property

    ''' metoda hledani
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Výchozí typ hledání")>
    <Category("B2B")>
    <Description("")>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    Public Property DefaultSearchMethod As SearchTypes
        Get
            ' CType turns the stored integer into SearchTypes without checking it. A number that
            ' is not a defined member comes back as an undefined enum value, not an error. The
            ' fallback is 1.
            Return CType(GetValueInteger(8110728L, 1), SearchTypes)
        End Get
        Set(value As SearchTypes)
            ' The enum widens to its underlying integer, so what is stored is the member's number.
            ' Renumbering SearchTypes members would change the meaning of values already saved.
            SetValueInteger(8110728L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit modul blogu na hlavní stránce")>
    <Category("B2B")>
    <Description("")>
    Public Property ShowBlogModuleOnHomePage As Boolean
        Get
            Return GetValueBoolean(8110892L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110892L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazení stavů skladů (množství)")>
    <Category("B2C")>
    <Description("Popis vlastnosti")>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    Public Property DefaultStockViewType As StockViewTypes
        Get
            ' Key 8110137 differs from the 8110037 used by the same-named B2C property. The B2B
            ' and B2C stock views are kept apart even though the properties share a name.
            Return CType(GetValueInteger(8110137L, 0), StockViewTypes)
        End Get
        Set(value As StockViewTypes)
            Call SetValueInteger(8110137L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazení stavů skladů (způsob)")>
    <Category("Skupina")>
    <Description("")>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    Public Property DefaultStockViewControl As StockControlTypes
        Get
            ' Fallback is 1 here, while DefaultStockViewType falls back to 0. The B2C version uses
            ' key 8110039.
            Return CType(GetValueInteger(8110139L, 1), StockControlTypes)
        End Get
        Set(value As StockControlTypes)
            Call SetValueInteger(8110139L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit možnost volby typu objednávky")>
    <Category("B2B")>
    <Description("")>
    Public Property IsOrderTypeVisible As Boolean
        Get
            Return GetValueBoolean(8110887L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110887L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit možnost volby výběru dokladu")>
    <Category("B2B")>
    <Description("")>
    Public Property IsFinalDocumentTypeVisible As Boolean
        Get
            ' Unlike IsOrderTypeVisible, which falls back to False, this flag falls back to True.
            Return GetValueBoolean(8110900L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110900L, value)
        End Set
    End Property

    ''' Zobrazit průvodce rychlým výběrem vozidla
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit průvodce rychlým výběrem vozidla")>
    <Category("B2B")>
    <Description("")>
    Public Property ShowSelectVehicleWizardB2B As Boolean
        Get
            Return GetValueBoolean(8110723L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110723L, value)
        End Set
    End Property

    ''' Zobrazit průvodce rychlým výběrem kategorie univerzálních dílů
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit průvodce rychlým výběrem kategorie univerzálních dílů")>
    <Category("B2B")>
    <Description("")>
    Public Property ShowSelectUniversalPartsCategoryWizardB2B As Boolean
        Get
            Return GetValueBoolean(8110959L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110959L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit průvodce rychlým výběrem vozidla EBC")>
    <Category("B2B")>
    <Description("")>
    Public Property ShowSelectEBCUniversalCarsTreeWizardB2B As Boolean
        Get
            Return GetValueBoolean(8110904L, False)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110904L, value)
        End Set
    End Property

    ''' Zobrazit výběr košíků
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit výběr z více nákupních košíků")>
    <Category("B2B")>
    <Description("")>
    Public Property ShowBasketSelectorB2B As Boolean
        Get
            Return GetValueBoolean(8110797L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110797L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit tooltip při najetí myší nad cenu produktu")>
    <Category("B2B")>
    <Description("")>
    Public Property ShowPriceTooltipOnHoverB2B As Boolean
        Get
            Return GetValueBoolean(8110799L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110799L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Oblíbené značky výrobců vozidel v rychlém výběru vozidla")>
    <Category("B2B")>
    <Description("Zadejte ID výrobců. Oddělovač čárka nebo středník")>
    <CustomEditor(CustomEditors.ValueLongStringListEditor)>
    <CustomConverter(CustomConverters.ValueLongStringListConverter)>
    Public Property FavouriteManufacturersInSelectVehicleWizardB2B As String
        Get
            ' Stores the manufacturer ID list as a single string, with an empty string as the
            ' fallback. Splitting on comma or semicolon is not done here, so any caller must parse
            ' it, and the setter keeps the text exactly as entered.
            Return GetValueString(8110791L, "")
        End Get
        Set(value As String)
            SetValueString(8110791L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Email v objednávce je povinný")>
    <Category("B2B")>
    <Description("Email v objednávce pro fakturační je povinný")>
    Public Property IsEmailInOrderMandatoryB2B As Boolean
        Get
            ' Falls back to True, as does the phone flag below. Keys 8110772 and 8110773 pair with
            ' 8110774 and 8110775 on the B2C side.
            Return GetValueBoolean(8110772L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110772L, value)
        End Set
    End Property

    ''' Telefon v objednávce je povinný
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Telefon v objednávce je povinný")>
    <Category("B2B")>
    <Description("Telefon v objednávce pro fakturační je povinný")>
    Public Property IsPhonenOrderMandatoryB2B As Boolean
        Get
            Return GetValueBoolean(8110773L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110773L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit horní menu")>
    <Category("B2B")>
    <Description("")>
    Public Property ShowCustomMenuB2B As Boolean
        Get
            Return GetValueBoolean(8110831L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110831L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit slideshow")>
    <Category("B2B")>
    <Description("")>
    Public Property ShowSlideshowB2B As Boolean
        Get
            Return GetValueBoolean(8110833L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110833L, value)
        End Set
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Zobrazit košík")>
    <Category("B2B")>
    <Description("")>
    Public Property ShowBasketB2B As Boolean
        Get
            ' Key 8110835 is one above the B2C ShowBasketB2C key 8110834. The menu, slideshow and
            ' basket flags follow the same pairing.
            Return GetValueBoolean(8110835L, True)
        End Get
        Set(value As Boolean)
            SetValueBoolean(8110835L, value)
        End Set
    End Property

End Class

End Namespace
