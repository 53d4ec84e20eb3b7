' Display and behaviour settings for the web shop, with Description texts for display and
' Browsable(False) hiding entries from selection. StockViewTypes and PriceViewTypes add alias
' members that reuse existing values, so two names share one integer and ToString on such a value
' may return either name. Build lists from the browsable members.
Imports System.ComponentModel

Namespace Ecommerce
''' <summary>
''' TwoStates = 3 equals StocksControl Or DeliveryTimeControl (1 Or 2), although the enum has no
''' Flags attribute.
''' </summary>
Public Enum StockControlTypes
    <Browsable(False)> Undefined = 0
    <Description("Zobrazit množství na skladě")> StocksControl = 1
    <Description("Zobrazit dodací čas")> DeliveryTimeControl = 2
    <Description("Zobrazit obě možnosti")> TwoStates = 3
End Enum

Public Enum TargetUserGroups
    <Description("Všichni uživatelé")> Everybody = 1
    <Description("Registrovaní uživatelé")> RegisteredOnly = 2
    <Description("Neregistrovaní uživatelé")> NotRegisteredOnly = 3
End Enum

Public Enum StocksHeader
    Main = 1
    Distribution = 2
    Other = 3
End Enum

Public Enum StockViewTypes
    <Browsable(False)> UseGlobalSetting = -1
    <Description("Obrázkové symboly")> SymbolImages = 0
    ''' <summary>
    ''' The values 5, 10 and 100 match the numbers in their Description texts, and ViewAll uses
    ''' 1000.
    ''' </summary>
    <Description("Číslo do 5 Ks")> NumerTo5 = 5
    <Description("Číslo do 10 Ks")> NumberTo10 = 10
    <Description("Číslo do 100 Ks")> NumberTo100 = 100
    <Description("Číslo bez omezení")> ViewAll = 1000

    ''' <summary>
    ''' Names that the web-shop settings use for the values above: the user's own choice
    ''' (DefaultIndividual, and Calculated on a new user) follows the global setting.
    ''' </summary>
    <Browsable(False)> DefaultIndividual = UseGlobalSetting
    <Browsable(False)> Calculated = UseGlobalSetting
    ''' <summary>
    ''' These aliases share 0 and 1000 with SymbolImages and ViewAll, so the value alone does not
    ''' say which name was chosen.
    ''' </summary>
    <Browsable(False)> DontShowStockBalance = SymbolImages
    <Browsable(False)> Top5 = NumerTo5
    <Browsable(False)> Top10 = NumberTo10
    <Browsable(False)> ShowStockBalance = ViewAll
End Enum

Public Enum PriceViewTypes
    'výchozí
    ViewEndPrice = 1
    'koncová cena within TradePrice_VAT
    ViewCustomerPrice = 9
    'doporučená cena
    ViewFictivePrice = 999

    'FPP
    View_End_Customer = 15
    HidePrices = 3
    'name used by the web-shop user settings
    Client_Price = ViewCustomerPrice
End Enum

Public Enum ItemViewTypes
    SimpleList = 1
    DetailList = 2
    Tiles = 3
    Carousel = 4
    TecDoc = 5

    ElectroProfi = 90
    ElectroHobby = 91
End Enum

Public Enum FolderSetting
    <Description("Výchozí")> _NA = -1
    <Description("Zobrazit prvních x produktů a podkategorie")> ShowTopXProducts = 1
    <Description("Zobrazit produkty a podkategorie")> ShowProducts = 2
End Enum

''' <summary>
''' Members are 1, 2 and 3, not the numbers in their names, so compare against the members rather
''' than against 7, 8 or 9.
''' </summary>
Public Enum Version
    <Browsable(False)> <Description("N/A")> _NA = -1
    <Description("Verze 7")> Version7 = 1
    <Description("Verze 8")> Version8 = 2
    <Description("Verze 9")> Version9 = 3
End Enum

Public Enum OrderDayPriority
    '''<summary>Value: 0 == NONE</summary>
    <Description("NotSet")> NONE = 0
    <Description("Today")> TODAY = 1
    <Description("Tomorrow")> TOMORROW = 2
End Enum

Public Enum SearchModeNumbers
    <Description("Všechny možnosti")> ALL = 0
    <Description("Hledat číslo v katalogu TecDOC")> TecDoc = 1
    <Description("Hledat číslo v katalogových kartách v systému")> System = 2
End Enum
End Namespace
