Imports System.ComponentModel
Imports Ixleza.ERP.Prices
Imports Ixleza.ERP.Prices.Policy

Namespace Config.Global.Products
''' <summary>
''' Obecné nastavení pro práci s produkty.
''' </summary>
<ConfigurableByBranch()>
Public Class General
  Inherits Configuration(Of General)

  ''' <summary>
  ''' Read-only group whose object comes from Configuration(Of Export).Inherit(Me) on each get, so
  ''' the grid shows the export settings as a nested node rather than storing a value here.
  ''' </summary>
  <Category("Export"), DisplayName("Nastavení exportů")>
  <Description("XML feed, sitemap a další")>
  <CustomConverter(CustomConverters.ExpandableClassConverter)>
  Public ReadOnly Property Exports As Export
    Get
      Return Configuration(Of Export).Inherit(Me)
    End Get
  End Property

  ''' <summary>
  ''' Slouží pro výběr povolených ostatních skladů pro určení skladového množství při dotazu partnera pomocí EDI,
  ''' hlavní sklad vybraného partnera nebude započítán
  ''' </summary>
  <Category("IXLEZA EDI"), DisplayName("Povolené sklady")>
  <Description("Výběr povolených ostatních skladů pro určení skladového množství při dotazu partnera pomocí EDI (hlavní sklad vybraného partnera nebude započítán)")>
  <Browsable(True)>
  <CustomEditor(CustomEditors.MultiWarehouseSelectorEditor)>
  <CustomConverter(CustomConverters.MultiWarehouseSelectorConverter)>
  Public Property AllowedStocksForIxlezaEDI As String
    Get
      ' Stored as a single string under key 2220001, with an empty string when nothing is set; the
      ' multi-warehouse editor and converter handle how the selection is written into it.
      Return GetValueString(2220001, "")
    End Get
    Set
      SetValueString(2220001, Value)
    End Set
  End Property

  ''' <summary>
  ''' Nastavení pro WMS
  ''' </summary>
  <Category("WMS (terminály)"), DisplayName("Nastavení pro WMS")>
  <Description("Nastavení pro správu skladu a skladové terminály")>
  <CustomConverter(CustomConverters.ExpandableClassConverter)>
  Public ReadOnly Property WMS As Config.Global.Warehouse.Warehouse
    Get
      ' Returns the warehouse (WMS) configuration object through the same Inherit(Me) pattern as
      ' Exports; this property itself stores nothing.
      Return Configuration(Of Config.Global.Warehouse.Warehouse).Inherit(Me)
    End Get
  End Property

  ''' <summary>
  ''' Unlike WMS, this nested group carries its own ConfigurableByBranch marker in addition to the
  ''' one on the class.
  ''' </summary>
  <ConfigurableByBranch()>
  <Category("Nastavení skladů"), DisplayName("Možnosti skladů")>
  <Description("Přednastavené sklady, příjem na vedlejší sklad a další.")>
  <CustomConverter(CustomConverters.ExpandableClassConverter)>
  Public ReadOnly Property Warehouse As Config.Global.Warehouse.WarehousesOptions
    Get
      Return Configuration(Of Config.Global.Warehouse.WarehousesOptions).Inherit(Me)
    End Get
  End Property

#Region "WMS"

  ''' <summary>
  ''' Toleranční období pro prohledávání archivních pozic při inventuře
  ''' </summary>
  <Category("Inventura"), DisplayName("Tolerance archivovaných pozic ve dnech")>
  <Description("Udává stáří (ve dnech) archivovaných pozic, které mají být při inventuře prohledávány.")>
  Public Property ArchivedLocationsToleranceInDays As Integer
    Get
      ' Number of days stored under key 2020004; with no stored value the getter returns 0.
      Return GetValueInteger(2020004, 0)
    End Get
    Set(value As Integer)
      SetValueInteger(2020004, value)
    End Set
  End Property

  ''' <summary>
  ''' Typ pozičního systému
  ''' </summary>
  <Category("WMS (poziční systém)"), DisplayName("Poziční systém")>
  <Description("Typ pozičního systému, používaného v systému (nastavení lze upravit pro každý sklad samostatně v dialogu nastavení skladu).")>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public ReadOnly Property LocationSystem(IDSklad As Integer) As WhsLocationSystem
    Get
      ' Per-warehouse value. NULL in the column becomes -2 through isnull, and the same -2 is
      ' given to ScalarInt32 as its fallback. For example, a warehouse with WhsLocationSystem NULL
      ' yields -2 and takes the global setting, while a stored 2 returns Simple.
      Using Dotaz As New NSCore.SQLClient.SQLCommand("SELECT isnull(WhsLocationSystem,-2) FROM PROVOZOVNY_CIS_Sklady WHERE ID=" & IDSklad)
        Dim sysID = Dotaz.ScalarInt32(-2)
        ' -2 is not a member of WhsLocationSystem, so it serves only as the "not set for this
        ' warehouse" marker; a stored -1 is returned as _NA and does not fall back to the global
        ' value.
        If sysID = -2 Then Return Config.Global.Products.General.O.LocationSystem
        Return sysID
      End Using
    End Get
  End Property

  ''' <summary>
  ''' Typ pozičního systému
  ''' </summary>
  <Category("WMS (poziční systém)"), DisplayName("Poziční systém")>
  <Description("Typ pozičního systému, používaného v systému (nastavení lze upravit pro každý sklad samostatně v dialogu nastavení skladu).")>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public Property LocationSystem As WhsLocationSystem
    Get
      ' Key 70000001 with fallback 0, so an unset global system reads as Extended.
      Return GetValueInteger(70000001, 0)
    End Get
    Set(value As WhsLocationSystem)
      SetValueInteger(70000001, value)
    End Set
  End Property

  ''' <summary>
  ''' Member values are persisted as integers in configuration and in the warehouse table, so they
  ''' must not be renumbered; -1 (_NA) stays distinct from the -2 sentinel used by the per-warehouse
  ''' getters.
  ''' </summary>
  Public Enum WhsLocationSystem
    <Description("Žádný")> _NA = -1
    <Description("Rozšířený (mapa skladu)")> Extended = 0
    <Description("Základní (textové pozice)")> Simple = 2
    <Description("Dynamický (pouze s terminály)")> Dynamic = 3
  End Enum

  ''' <summary>
  ''' Stored as integers under key 70010101 and in the WhsLocationLevel column; -1 means explicitly
  ''' not set.
  ''' </summary>
  Public Enum WhsLocationLevel
    <Description("Nenastaveno")> _NA = -1
    <Description("Na úrovni produkty (dodavatel)")> OnProduct = 0
    <Description("Na úrovni skupiny (katalogová karta)")> OnGroup = 1
  End Enum
  ''' <summary>
  ''' úroveň pozičního systému (skladová karta nebo skupina)
  ''' </summary>
  <Category("WMS (poziční systém)"), DisplayName("Poziční systém (úroveň)")>
  <Description("Úroveň pozičního systému (skladová karta skupina (katalogová karta), skladová karta (dodavatel)), používaného v systému (nastavení lze upravit pro každý sklad samostatně v dialogu nastavení skladu).")>
  <Browsable(False), DefaultValue(WhsLocationLevel.OnProduct)>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public ReadOnly Property LocationLevel(IDSklad As Integer) As WhsLocationLevel
    Get
      ' Same lookup as LocationSystem(IDSklad): a NULL column or the -2 fallback returns the
      ' global LocationLevel from O, and any other stored integer is returned as the enum.
      Using Dotaz As New NSCore.SQLClient.SQLCommand("SELECT isnull(WhsLocationLevel,-2) FROM PROVOZOVNY_CIS_Sklady WHERE ID=" & IDSklad)
        Dim sysID = Dotaz.ScalarInt32(-2)
        If sysID = -2 Then Return Config.Global.Products.General.O.LocationLevel
        Return sysID
      End Using
    End Get
  End Property

  ''' <summary>
  ''' úroveň pozičního systému (skladová karta nebo skupina)
  ''' </summary>
  <Browsable(True)>
  <Category("WMS (poziční systém)"), DisplayName("Poziční systém (úroveň)")>
  <Description("Úroveň pozičního systému (skladová karty skupina (katalogová karta), skladová karta (dodavatel)), používaného v systému (nastavení lze upravit pro každý sklad samostatně v dialogu nastavení skladu).")>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public Property LocationLevel As WhsLocationLevel
    Get
      ' Fallback 0 makes an unset global level read as OnProduct, matching the DefaultValue
      ' declared on the per-warehouse overload.
      Return GetValueInteger(70010101, 0)
    End Get
    Set(value As WhsLocationLevel)
      SetValueInteger(70010101, value)
    End Set
  End Property

  ''' <summary>
  ''' Vzor pozičního čísla
  ''' </summary>
  <Category("WMS (poziční systém)"), DisplayName("Vzor pozičního čísla")>
  <Description("Vzorec pro skládání pozičního čísla. Výchozí vzorec je [PA]-[RA]-[RE]-[PO]-[O]" & ControlChars.NewLine &
               "[S] = sektor ... [PA] = patro ... [U] = ulice ... [RA] = řada ... [RE] = regál ... [PO] = police ... [O] = oddíl ... [OP] = oddíl police")>
  <Browsable(True)>
  Public Property PositionPattern As String
    Get
      ' Both an unset key and a stored empty string produce the default pattern. Setting ""
      ' therefore behaves like restoring "[PA]-[RA]-[RE]-[PO]-[O]".
      Dim vzorec As String = GetValueString(70000003, "[PA]-[RA]-[RE]-[PO]-[O]")
      If vzorec = "" Then Return "[PA]-[RA]-[RE]-[PO]-[O]"
      Return vzorec
    End Get
    Set(value As String)
      SetValueString(70000003, value)
    End Set
  End Property

  ''' <summary>
  ''' Persisted as integers under key 70010102 and in the WhsReleaseLocationOrder column; keep the
  ''' numeric values stable.
  ''' </summary>
  Public Enum WhsReleaseLocationOrder
    <Description("Nenastaveno")> _NA = -1
    <Description("Od nejbližší pozice")> NearestPositionFirst = 0
    <Description("Od nejstaršího napozicování")> OldestLocationFirst = 1
    <Description("Nejmenší počet pozic")> MinimumNumberOfPositions = 2
  End Enum
  ''' <summary>
  ''' Způsob výběru pozic pro expedici
  ''' </summary>
  <Category("WMS (expedice)"), DisplayName("Způsob výběru pozic pro expedici")>
  <Description("Pokud se zboží vyskytuje na více pozicích, je možné zvolit způsob výběru pozic, ze kterých se bude vydávat.")>
  <Browsable(False), DefaultValue(WhsReleaseLocationOrder.NearestPositionFirst)>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public ReadOnly Property ReleaseLocationOrder(IDSklad As Integer) As WhsReleaseLocationOrder
    Get
      ' Per-warehouse release order. NULL or the -2 fallback uses the global ReleaseLocationOrder
      ' of O, so a warehouse only overrides when its column holds a value.
      Using Dotaz As New NSCore.SQLClient.SQLCommand("SELECT isnull(WhsReleaseLocationOrder,-2) FROM PROVOZOVNY_CIS_Sklady WHERE ID=" & IDSklad)
        Dim sysID = Dotaz.ScalarInt32(-2)
        If sysID = -2 Then Return Config.Global.Products.General.O.ReleaseLocationOrder
        Return sysID
      End Using
    End Get
  End Property

  ''' <summary>
  ''' Způsob výběru pozic pro expedici
  ''' </summary>
  <Browsable(True)>
  <Category("WMS (expedice)"), DisplayName("Způsob výběru pozic pro expedici")>
  <Description("Pokud se zboží vyskytuje na více pozicích, je možné zvolit způsob výběru pozic, ze kterých se bude vydávat.")>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public Property ReleaseLocationOrder As WhsReleaseLocationOrder
    Get
      ' Fallback 0 means NearestPositionFirst when nothing is stored.
      Return GetValueInteger(70010102, 0)
    End Get
    Set(value As WhsReleaseLocationOrder)
      SetValueInteger(70010102, value)
    End Set
  End Property

  ''' <summary>
  ''' Persisted as integers under key 70010103 and in the WhsLocationTextTypeForOrdering column.
  ''' </summary>
  Public Enum WhsLocationTextTypeForOrdering
    <Description("Nenastaveno")> _NA = -1
    <Description("Dle složeného tvaru pozice")> PositionPattern = 0
    <Description("Dle kompletní pozice")> FullPosition = 1
  End Enum

  ''' <summary>
  ''' Typ textu pozice pro třídění expedici
  ''' </summary>
  <Category("WMS (expedice)"), DisplayName("Typ textu pozice pro řazení expedice")>
  <Description("")>
  <Browsable(False), DefaultValue(WhsLocationTextTypeForOrdering.PositionPattern)>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public ReadOnly Property LocationTextTypeForOrdering(IDSklad As Integer) As WhsLocationTextTypeForOrdering
    Get
      ' Same fallback rule as the other per-warehouse getters: -2 means the warehouse has no own
      ' value and the global LocationTextTypeForOrdering is used.
      Using Dotaz As New NSCore.SQLClient.SQLCommand("SELECT isnull(WhsLocationTextTypeForOrdering,-2) FROM PROVOZOVNY_CIS_Sklady WHERE ID=" & IDSklad)
        Dim sysID = Dotaz.ScalarInt32(-2)
        If sysID = -2 Then Return Config.Global.Products.General.O.LocationTextTypeForOrdering
        Return sysID
      End Using
    End Get
  End Property

  ''' <summary>
  ''' Typ textu pozice pro třídění expedici
  ''' </summary>
  <Browsable(True)>
  <Category("WMS (expedice)"), DisplayName("Typ textu pozice pro řazení expedice")>
  <Description("")>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public Property LocationTextTypeForOrdering As WhsLocationTextTypeForOrdering
    Get
      ' Fallback 0 gives PositionPattern when unset.
      Return GetValueInteger(70010103, 0)
    End Get
    Set(value As WhsLocationTextTypeForOrdering)
      SetValueInteger(70010103, value)
    End Set
  End Property

  ''' <summary>
  ''' Použít vždy přijímací pozice (platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic)
  ''' </summary>
  <Category("WMS (expedice)"), DisplayName("Použít vždy přijímací pozice")>
  <Description("Platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic.")>
  Public ReadOnly Property AlwaysUseReceivingPositions(IDSklad As Integer) As Boolean
    Get
      ' Boolean variant of the per-warehouse lookup. -2 takes the global flag, and otherwise only
      ' a stored 1 gives True. For example, 0, -1 or 5 in the column all return False without
      ' consulting the global value.
      Using Dotaz As New NSCore.SQLClient.SQLCommand("SELECT isnull(WhsAlwaysUseReceivingPositions,-2) FROM PROVOZOVNY_CIS_Sklady WHERE ID=" & IDSklad)
        Dim sysID = Dotaz.ScalarInt32(-2)
        If sysID = -2 Then Return Config.Global.Products.General.O.AlwaysUseReceivingPositions
        Return sysID = 1
      End Using
    End Get
  End Property

  ''' <summary>
  ''' Použít vždy přijímací pozice (platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic)
  ''' </summary>
  <Browsable(True)>
  <Category("WMS (expedice)"), DisplayName("Použít vždy přijímací pozice")>
  <Description("Platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic.")>
  Public Property AlwaysUseReceivingPositions As Boolean
    Get
      ' Global flag under key 70010104, False when unset.
      Return GetValueBoolean(70010104, False)
    End Get
    Set(value As Boolean)
      SetValueBoolean(70010104, value)
    End Set
  End Property

  ''' <summary>
  ''' Použít vždy vychystávací pozice (platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic)
  ''' </summary>
  <Category("WMS (expedice)"), DisplayName("Použít vždy vychystávací pozice")>
  <Description("Platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic.")>
  Public ReadOnly Property AlwaysUsePickingPositions(IDSklad As Integer) As Boolean
    Get
      ' Same rule as AlwaysUseReceivingPositions(IDSklad): NULL or the -2 fallback uses the global
      ' flag from O, and otherwise the result is True only for 1.
      Using Dotaz As New NSCore.SQLClient.SQLCommand("SELECT isnull(WhsAlwaysUsePickingPositions,-2) FROM PROVOZOVNY_CIS_Sklady WHERE ID=" & IDSklad)
        Dim sysID = Dotaz.ScalarInt32(-2)
        If sysID = -2 Then Return Config.Global.Products.General.O.AlwaysUsePickingPositions
        Return sysID = 1
      End Using
    End Get
  End Property

  ''' <summary>
  ''' Použít vždy vychystávací pozice (platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic)
  ''' </summary>
  <Browsable(True)>
  <Category("WMS (expedice)"), DisplayName("Použít vždy vychystávací pozice")>
  <Description("Platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic.")>
  Public Property AlwaysUsePickingPositions As Boolean
    Get
      ' Global flag under key 70010105, False when unset.
      Return GetValueBoolean(70010105, False)
    End Get
    Set(value As Boolean)
      SetValueBoolean(70010105, value)
    End Set
  End Property

  ''' <summary>
  ''' Použít paletové pozice pouze pokud je to nezbytné
  ''' (platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic)
  ''' </summary>
  <Category("WMS (expedice)"), DisplayName("Použít paletové pozice pouze pokud je to nezbytné")>
  <Description("Platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic.")>
  Public ReadOnly Property UsePalletPositionsOnlyIfNecessary(IDSklad As Integer) As Boolean
    Get
      ' Per-warehouse flag read from WhsUsePalletPositionsOnlyIfNecessary; -2 defers to O, and
      ' only 1 counts as True.
      Using Dotaz As New NSCore.SQLClient.SQLCommand("SELECT isnull(WhsUsePalletPositionsOnlyIfNecessary,-2) FROM PROVOZOVNY_CIS_Sklady WHERE ID=" & IDSklad)
        Dim sysID = Dotaz.ScalarInt32(-2)
        If sysID = -2 Then Return Config.Global.Products.General.O.UsePalletPositionsOnlyIfNecessary
        Return sysID = 1
      End Using
    End Get
  End Property

  ''' <summary>
  ''' Použít paletové pozice pouze pokud je to nezbytné
  ''' (platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic)
  ''' </summary>
  <Browsable(True)>
  <Category("WMS (expedice)"), DisplayName("Použít paletové pozice pouze pokud je to nezbytné")>
  <Description("Platí pouze pro Způsob výběru pozic pro expedici = Nejmenší počet pozic.")>
  Public Property UsePalletPositionsOnlyIfNecessary As Boolean
    Get
      ' Global flag under key 70010106, False when unset.
      Return GetValueBoolean(70010106, False)
    End Get
    Set(value As Boolean)
      SetValueBoolean(70010106, value)
    End Set
  End Property

  ''' <summary>
  ''' Uzamknout výdejku po tisku
  ''' </summary>
  <Category("WMS (expedice)"), DisplayName("Uzamknout výdejku po tisku")>
  <Description("Provede uzamčení výdejky proti editaci po provedení tisku.")>
  <Browsable(True)>
  Public Property UzamknoutDokladPoTisku As Boolean
    Get
      ' Flag under key 2082164, False when unset.
      Return GetValueBoolean(2082164, False)
    End Get
    Set(value As Boolean)
      SetValueBoolean(2082164, value)
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Stored as integers in keys built by UvolneniObjednavky; _NA is hidden from the property grid
  ''' by Browsable(False).
  ''' </summary>
  Enum OrderReleaseInterval
    <Browsable(False)> _NA = -1
    <Description("Vypnuto")> Disabled = 0
    <Description("Uvolnit ihned po přijetí")> Immediate = 1
    <Description("Uvolnit v nastaveném intervalu")> Interval = 2
  End Enum

  ''' <summary>
  ''' Určuje způsob uvolnění objednávky při importu objednávky.
  ''' </summary>
  <Obsolete>
  Public Property UvolneniObjednavky(IDTyp As ERP.Documents.Orders.Customer.DruhObjednavky, IDSklad As Integer) As OrderReleaseInterval
    Get
      ' The key is the text "601177" followed by the order type number and the warehouse ID,
      ' converted to Long. For example, type 2 and warehouse 15 give "601177215", that is key
      ' 601177215. The fallback 0 reads as Disabled.
      Dim ID = CLng("601177" & CInt(IDTyp).ToString & IDSklad.ToString)
      Return GetValueInteger(ID, 0)
    End Get
    Set(value As OrderReleaseInterval)
      Dim ID = CLng("601177" & CInt(IDTyp).ToString & IDSklad.ToString)
      ' The setter must build exactly the same key as the getter, or the value written will not be
      ' found again.
      SetValueInteger(ID, CInt(Value))
    End Set
  End Property

  <Obsolete>
  Public Property PolozkyNaStranku(IDSklad As Integer) As Integer
    Get
      ' The key is "6011760" plus the warehouse ID, so warehouse 3 uses key 60117603. An unset
      ' value gives 20, and any stored value below 1 (for example 0 or -5) is also replaced by 20.
      Dim ID = CLng("6011760" & IDSklad.ToString)
      Dim polozek = GetValueInteger(ID, 20)
      If polozek < 1 Then Return 20
      Return polozek
    End Get
    Set(Value As Integer)
      Dim ID = CLng("6011760" & IDSklad.ToString)
      SetValueInteger(ID, Value)
    End Set
  End Property

  <Obsolete>
  Public Property VychoziTiskopisExpedicnihoListu(IDSklad As Integer) As Integer
    Get
      ' Key "6012760" plus warehouse ID; unset, zero and negative values all come back as -1.
      Dim ID = CLng("6012760" & IDSklad.ToString)
      Dim Tiskopis = GetValueInteger(ID, -1)
      If Tiskopis < 1 Then Return -1
      Return Tiskopis
    End Get
    Set(Value As Integer)
      Dim ID = CLng("6012760" & IDSklad.ToString)
      SetValueInteger(ID, Value)
    End Set
  End Property

  <Obsolete>
  Public Property VychoziPrintServer(IDSklad As Integer) As String
    Get
      ' Key "6013760" plus warehouse ID, with an empty string when nothing is stored.
      Dim ID = CLng("6013760" & IDSklad.ToString)
      Return GetValueString(ID, "")
    End Get
    Set(Value As String)
      Dim ID = CLng("6013760" & IDSklad.ToString)
      SetValueString(ID, Value)
    End Set
  End Property

  <Obsolete>
  Public Property SplitBySektor(IDSklad As Integer) As Boolean
    Get
      ' Key "6013762" plus warehouse ID, for example 601376210 for warehouse 10; False when unset.
      Dim ID = CLng("6013762" & IDSklad.ToString)
      Return GetValueBoolean(ID, False)
    End Get
    Set(value As Boolean)
      Dim ID = CLng("6013762" & IDSklad.ToString)
      SetValueBoolean(ID, value)
    End Set
  End Property

  <Obsolete>
  Public Property SplitByTransport(IDSklad As Integer) As Boolean
    Get
      ' Key "6013763" plus warehouse ID; False when unset.
      Dim ID = CLng("6013763" & IDSklad.ToString)
      Return GetValueBoolean(ID, False)
    End Get
    Set(value As Boolean)
      Dim ID = CLng("6013763" & IDSklad.ToString)
      SetValueBoolean(ID, value)
    End Set
  End Property

  <Obsolete>
  Public Property SplitByCustomer(IDSklad As Integer) As Boolean
    Get
      ' Key "6013764" plus warehouse ID; False when unset.
      Dim ID = CLng("6013764" & IDSklad.ToString)
      Return GetValueBoolean(ID, False)
    End Get
    Set(value As Boolean)
      Dim ID = CLng("6013764" & IDSklad.ToString)
      SetValueBoolean(ID, value)
    End Set
  End Property

  <Category("Vytváření karet"), DisplayName("Prefix kódu produktové karty")>
  <Description("Prefix kódu pro kartu produktu (karta dodavatele uvnitř katalogové karty). Kódy produktů slouží pro interní účely a nelze je editovat.")>
  <Browsable(True)>
  Public Property CreateProductPrefix As String
    Get
      ' Prefix text under key 171017, empty when unset.
      Return GetValueString(171017, "")
    End Get
    Set(value As String)
      SetValueString(171017, value)
    End Set
  End Property

  <Category("Vytváření karet"), DisplayName("Délka kódu produktové karty")>
  <Description("Délka kódu pro kartu produktu (karta dodavatele uvnitř katalogové karty). Kódy produktů slouží pro interní účely a nelze je editovat.")>
  Public Property CreateProductCharCount As Integer
    Get
      ' Only 0 is replaced by the default length 9; a negative stored value is returned unchanged.
      Dim delka = GetValueInteger(171018, 9)
      If delka = 0 Then Return 9
      Return delka
    End Get
    Set(value As Integer)
      SetValueInteger(171018, value)
    End Set
  End Property

  <Category("Vytváření karet"), DisplayName("Výchozí sazba DPH (zboží)")>
  <Description("Výchozí sazba DPH pro nově založenou kartu zboží (katalogová karta).")>
  <Browsable(True)>
  <CustomEditor(CustomEditors.VATSelectorEditor)>
  <CustomConverter(CustomConverters.VATSelectorConverter)>
  Public Property KartaProduktuDPHSazba As Integer
    Get
      ' Key 17 holds the selected VAT rate; both an unset key and a stored 0 return -1, so callers
      ' see a single "no default" value.
      Dim DPH As Integer = -1
      DPH = GetValueInteger(17, -1)
      If DPH = 0 Then Return -1
      Return DPH
    End Get
    Set(Value As Integer)
      SetValueInteger(17, Value)
    End Set
  End Property

  <Browsable(True)>
  <Category("Vytváření karet"), DisplayName("Výchozí sazba DPH (služba)")>
  <Description("Výchozí sazba DPH pro nově založenou nezbožovou kartu (karta služby)")>
  <CustomEditor(CustomEditors.VATSelectorEditor)>
  <CustomConverter(CustomConverters.VATSelectorConverter)>
  Public Property KartaSluzbyDPHSazba As Integer
    Get
      ' Same rule as the goods VAT rate but on key 18: 0 or unset becomes -1.
      Dim DPH As Integer = -1
      DPH = GetValueInteger(18, -1)
      If DPH = 0 Then Return -1
      Return DPH
    End Get
    Set(Value As Integer)
      SetValueInteger(18, Value)
    End Set
  End Property

  <Browsable(True)>
  <Category("Vytváření karet"), DisplayName("Výchozí měrná jednotka (zboží)")>
  <Description("Výchozí měrná jednotka pro nově založenou kartu zboží (katalogová karta).")>
  <CustomEditor(CustomEditors.MeasureUnitsSelectorEditor)>
  <CustomConverter(CustomConverters.MeasureUnitsSelectorConverter)>
  Public Property KartaProduktuMerneJednotky As Integer
    Get
      ' Key 21 holds the default unit for goods; 0 or unset becomes -1.
      Dim MJ As Integer = -1
      MJ = GetValueInteger(21, -1)
      If MJ = 0 Then Return -1
      Return MJ
    End Get
    Set(Value As Integer)
      SetValueInteger(21, Value)
    End Set
  End Property

  <Browsable(True)>
  <Category("Vytváření karet"), DisplayName("Výchozí měrná jednotka (služby)")>
  <Description("Výchozí měrná jednotka pro nově založenou nezbožovou kartu (karta služby)")>
  <CustomEditor(CustomEditors.MeasureUnitsSelectorEditor)>
  <CustomConverter(CustomConverters.MeasureUnitsSelectorConverter)>
  Public Property KartaSluzbyMerneJednotky As Integer
    Get
      ' Key 22 holds the default unit for services; 0 or unset becomes -1.
      Dim MJ As Integer = -1
      MJ = GetValueInteger(22, -1)
      If MJ = 0 Then Return -1
      Return MJ
    End Get
    Set(Value As Integer)
      SetValueInteger(22, Value)
    End Set
  End Property

  ''' <summary>
  ''' Vyžadovat zadání objednacího kódu při zavádění nové karty
  ''' </summary>
  <Category("Vytváření karet"), DisplayName("Vyžadovat objednací kód")>
  <Description("Vyžadovat zadání objednacího kódu dodavatele při zavádění nové karty")>
  <Browsable(True)>
  Public Property VyzadovatObjednaciCislo As Boolean
    Get
      ' Flag under key 2002189, False when unset.
      Return GetValueBoolean(2002189, False)
    End Get
    Set(Value As Boolean)
      SetValueBoolean(2002189, Value)
    End Set
  End Property

  <Category("Import a synchronizace"), DisplayName("Neodstraňovat mezery")>
  <Browsable(True)>
  <Description("Při synchronizaci nebo importu. Týká se čísla skupiny a OE čísel.")>
  Public Property SyncNeorezavatMezery As Boolean
    Get
      ' Flag under key 2002190, False when unset.
      Return GetValueBoolean(2002190, False)
    End Get
    Set(value As Boolean)
      SetValueBoolean(2002190, value)
    End Set
  End Property

  <DisplayName("Synchronizovat přes kód TecDocu a ID výrobce Tecdocu")>
  <Description("Při synchronizaci se (při tomto zapnutém nastavení) nepoužívá kód zboží a výrobce, ale použije se kód TecDocu a IDčko výrobce TecDocu. " &
    "Ze zdroje se použijí jen karty z aktuálního TecDocu. Zatím funguje pro synchronizaci OE čísel a modelů aut.")>
  <Browsable(True)>
  <Category("Import a synchronizace")>
  Public Property SyncByTecDocCode As Boolean
    Get
      ' Flag under key 2002191, False when unset.
      Return GetValueBoolean(2002191, False)
    End Get
    Set(value As Boolean)
      SetValueBoolean(2002191, value)
    End Set
  End Property

  <DisplayName("Primární dodavatel")>
  <Description("Obvykle karta vlastní firmy, která bude použita jako dodavatel například při naskladňování z výroby nebo inventury.")>
  <Category("Příjem a výdej")>
  <Browsable(True)>
  <CustomEditor(CustomEditors.SupplierSelectorEditor)>
  <CustomConverter(CustomConverters.SupplierSelectorConverter)>
  Public Property IDDodavatelPrimarni As Integer
    Get
      ' Key 220051 holds the supplier ID; 0 and unset are both returned as -1.
      Dim IDDodavatel As Integer = -1
      IDDodavatel = GetValueInteger(220051, -1)
      If IDDodavatel = 0 Then Return -1
      Return IDDodavatel
    End Get
    Set(Value As Integer)
      SetValueInteger(220051, Value)
    End Set
  End Property

  <Category("Nastavení cen"), DisplayName("Nastavení měn")>
  <Description("")>
  <CustomConverter(CustomConverters.ExpandableClassConverter)>
  Public ReadOnly Property Currencies As Object
    Get
      ' Declared as Object, but the getter returns the Currencies configuration obtained through
      ' Inherit(Me).
      Return Configuration(Of Currencies).Inherit(Me)
    End Get
  End Property

#Region "Karty dodavatelů"

  ''' <summary>
  ''' Použít nákupní cenu 2 při importu nebo aktualizaci
  ''' </summary>
  <Category("Nastavení cen"), DisplayName("Používat nákupní cenu 2")>
  <Description("Při importu nebo aktualizaci ceníku dodavatele se do karty produktu zapíše nákupní cena bez přirážky nebo slevy nastavené v kartě dodavatele.")>
  <Browsable(True)>
  Public Property PouzivatNakupniCenu2 As Boolean
    Get
      ' Flag under key 2002163, False when unset.
      Return GetValueBoolean(2002163, False)
    End Get
    Set(value As Boolean)
      SetValueBoolean(2002163, value)
    End Set
  End Property

#End Region

#Region "Nastavení cen"

  ''' <summary>
  ''' Slouží k tomu, asby systém nenavyšoval u katalogových karet MOC
  ''' </summary>
  <Category("Nastavení cen"), DisplayName("Nezvyšovat MOC u zamčených karet")>
  <Description("Pokud je katalgová karta uzamčena a zároveň je ve skupině, kde je nastaveno navýšení MOC, nebude u zamčených karet MOC navýšena.")>
  <Browsable(True)>
  Public Property NotToIncreaseLockedProductEndPrice As Boolean
    Get
      ' Flag under key 80000004, False when unset.
      Return GetValueBoolean(80000004, False)
    End Get
    Set(value As Boolean)
      SetValueBoolean(80000004, value)
    End Set
  End Property

  <Category("Nastavení cen"), DisplayName("Přepisovat ceny skladem")>
  <Description("Při importu/synchronizaci cen přepisovat nákupní cenu i u položek, které jsou aktuálně skladem. ")>
  <Browsable(True)>
  Public Property PrepisovatCenySkladem As Boolean
    Get
      ' Flag under key 920000100, False when unset.
      Return GetValueBoolean(920000100, False)
    End Get
    Set(value As Boolean)
      SetValueBoolean(920000100, value)
    End Set
  End Property

  ''' <summary>
  ''' FIFO is the only member, and its value 1 is what the VypocetVydejniCeny property stores under
  ''' key 14.
  ''' </summary>
  Enum MetodyVypoctuVydejniCeny
    <Description("FIFO")> [FIFO] = 1
  End Enum

  <Category("Nastavení cen"), DisplayName("Výpočet výdejní ceny")>
  <Description("Způsob výpočtu skladové (výdejní) ceny při výdeji zboží ze skladu ")>
  <Browsable(True)>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public Property VypocetVydejniCeny As MetodyVypoctuVydejniCeny
    Get
      ' Reads key 14 with fallback 1. A stored 0 is mapped to FIFO, and any other stored number is
      ' returned cast to the enum as it is.
      Dim Cislo As MetodyVypoctuVydejniCeny = MetodyVypoctuVydejniCeny.FIFO
      Cislo = GetValueInteger(14, 1)
      If Cislo = 0 Then Return MetodyVypoctuVydejniCeny.FIFO
      Return Cislo
    End Get
    Set(Value As MetodyVypoctuVydejniCeny)
      ' Writes the constant 1 (FIFO) whatever value is assigned; since FIFO is the only member,
      ' this matches every valid assignment.
      SetValueInteger(14, 1)
    End Set
  End Property

  ''' <summary>
  ''' Pravidlo pro referenční cenu skupiny
  ''' </summary>
  Public Property PravidloReferencniCenySkupiny(Level As ERP.Prices.Policy.RefferencePriceLevel) As Integer
    Get
      ' The reference price level chooses the key: BaseLevel uses 105, Price2 uses 1901905, and
      ' any other level keeps the initial 105. A stored 0 or an unset key returns -1.
      Dim ID As Long = 105
      Select Case Level
        Case RefferencePriceLevel.BaseLevel : ID = 105
        Case RefferencePriceLevel.Price2 : ID = 1901905
      End Select
      Dim Pravidlo As Integer = -1
      Pravidlo = GetValueInteger(ID, -1)
      If Pravidlo = 0 Then Return -1
      Return Pravidlo
    End Get
    Set(Value As Integer)
      ' This key mapping must stay identical to the getter's, otherwise a level would be written
      ' to one key and read from another.
      Dim ID As Long = 105
      Select Case Level
        Case RefferencePriceLevel.BaseLevel : ID = 105
        Case RefferencePriceLevel.Price2 : ID = 1901905
      End Select
      SetValueInteger(ID, Value)
    End Set
  End Property

  ''' <summary>
  ''' Persisted under key 999875602 as 1 or 2; there is no zero member, which is why the getter maps
  ''' 0 to ProtiNCDodavatele.
  ''' </summary>
  Enum OchranaMinMarzeSkupiny
    <Description("Oproti ceně u dodavatele")> ProtiNCDodavatele = 1
    <Description("Oproti referenční ceně (katalogová karta)")> ProtiNCSkupiny = 2
  End Enum

  ''' <summary>
  ''' Způsob ověřování minimální marže
  ''' </summary>
  <Category("Nastavení cen"), DisplayName("Ochrana minimální marže")>
  <Description("Výchozí nastavení ochrany minimální marže při výpočtu prodejní ceny položky (podrobně lze nastavit ve správě cenové politiky).")>
  <Browsable(True)>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public Property OchranaMinimalniMarzeSkupiny As OchranaMinMarzeSkupiny
    Get
      ' Fallback 1 and the 0 check both give ProtiNCDodavatele; any other stored number is cast to
      ' the enum unchanged.
      Dim Cislo As Integer = 1
      Cislo = GetValueInteger(999875602, 1)
      If Cislo = 0 Then Return OchranaMinMarzeSkupiny.ProtiNCDodavatele
      Return Cislo
    End Get
    Set(Value As OchranaMinMarzeSkupiny)
      SetValueInteger(999875602, Value)
    End Set
  End Property

  Enum PriorityMinMaxZustatkuSkladovaKarta
    <Description("Skladová karta skupiny (katalogová karta)")> SkupinovaKarta = 1
    <Description("Skladová karta (dodavatel)")> SkladovaKarta = 2
    <Description("Skladová karta skupiny nebo dodavatele")> BezPriority = 3
  End Enum

  <Category("Skladové karty"), DisplayName("Používání min/max")>
  <Description("Způsob používání minimální a maximální zásoby. Možnost na úrovni skupiny (katalogové karty) znamená, že není minimum nastaveno na konkrétního dodavatele položky a vhodný dodavatel se vybírá při vytváření objednávky. Na skladovou kartu (dodavatele) znamená že minimum a maximum je nastaveno na položku a konkrétního dodavatele. Možná je i kombinace obou možností.")>
  <Browsable(True)>
  <CustomConverter(CustomConverters.EnumDescConverter)>
  Public Property PrioritaMinMaxZustatkuSkladovaKarta As PriorityMinMaxZustatkuSkladovaKarta
    Get
      ' Only stored values 1, 2 and 3 map to their members; the fallback 0 and any unknown number
      ' fall into Case Else. For example, a stored 2 gives SkladovaKarta, while nothing stored
      ' gives BezPriority.
      Select Case GetValueInteger(70000002, 0)
        Case PriorityMinMaxZustatkuSkladovaKarta.SkladovaKarta : Return PriorityMinMaxZustatkuSkladovaKarta.SkladovaKarta
        Case PriorityMinMaxZustatkuSkladovaKarta.SkupinovaKarta : Return PriorityMinMaxZustatkuSkladovaKarta.SkupinovaKarta
        Case PriorityMinMaxZustatkuSkladovaKarta.BezPriority : Return PriorityMinMaxZustatkuSkladovaKarta.BezPriority
        Case Else : Return PriorityMinMaxZustatkuSkladovaKarta.BezPriority
      End Select
    End Get
    Set(Value As PriorityMinMaxZustatkuSkladovaKarta)
      ' Stores the enum's integer value (1, 2 or 3) under key 70000002.
      SetValueInteger(70000002, Value)
    End Set
  End Property

  <Category("Skladové karty"), DisplayName("Výchozí minimum")>
  <Description("Výchozí minimum nové skladové karty")>
  <Browsable(True)>
  Public Property SkladovaKartaMinimum As Double
    Get
      ' Default minimum for new stock cards under key 19, 0.0 when unset.
      Return GetValueDouble(19, 0.0)
    End Get
    Set(Value As Double)
      SetValueDouble(19, Value)
    End Set
  End Property

  <Category("Skladové karty"), DisplayName("Výchozí maximum")>
  <Description("Výchozí maximum nové skladové karty")>
  <Browsable(True)>
  Public Property SkladovaKartaMaximum As Double
    Get
      ' Default maximum for new stock cards under key 20, 0.0 when unset; nothing here checks it
      ' against the minimum.
      Return GetValueDouble(20, 0.0)
    End Get
    Set(Value As Double)
      SetValueDouble(20, Value)
    End Set
  End Property

#End Region

End Class
End Namespace
