' Defines shared enumerations for several namespaces, covering system user IDs, record-change
' logging, printing, scheduling, pricing, payments and warehouse work, plus one one-method
' interface. Every member has an explicit Integer value, so moving lines changes nothing, while
' changing a number changes which name any saved number maps to. Several enums mark an unset state
' with a negative _NA, but a newly declared variable of an enum type holds 0, which matches no
' name unless that enum defines one. Some members alias another member's value, and for those
' ToString may return either name. Under Option Strict On, an Integer becomes one of these types
' only through an explicit CType or DirectCast.
Option Explicit On
Option Strict On
Imports System.ComponentModel

Namespace Users
''' <summary>
''' Every value is negative, so none can equal a positive ID; there is no 0 member, so an unassigned
''' SystemUserList holds 0 and matches no name.
''' </summary>
Public Enum SystemUserList As Integer
    [System] = -1
    IxlezaServer = -10
    LocallyRunningSynchronization = -11
    Eshop = -55
    AccountingLockUser = -56
    PartnerEDI = -61
    PartnerEDI2 = -65
    Company = -155
    API = -200
End Enum
End Namespace
Namespace Security

    ''' <summary>
    ''' Only Edit 2 and Delete 3 are named besides _NA -12; 0 and 1 have no member, so a default
    ''' RecordChangeTypes is neither an edit nor _NA.
    ''' </summary>
    Public Enum RecordChangeTypes As Integer
        _NA = -12
        [Edit] = 2
        Delete = 3
    End Enum

    Public Enum RecordChangeValueFormat As Integer
        _NA = -1
        Currency = 1
        NumberDecimal = 2
        NumberInteger = 3
        Text = 4
    End Enum

    ''' <summary>
    ''' Values are grouped by tens: 1–5 for field edits, 10–11 for ChangeCustomer and
    ''' ChangeRecipinet, 20 for ChangeSupplier, 30–31 for type and kind, and 50 for ChangeOther,
    ''' leaving free numbers inside each group.
    ''' </summary>
    Public Enum RecordChangeValueType As Integer
        _NA = -1
        ChangePrice = 1
        ChangeQty = 2
        ChangeName = 3
        ChangeDesc = 4
        ChangeCode = 5
        ChangeCustomer = 10
        ChangeRecipinet = 11
        ChangeSupplier = 20
        ChangeType = 30
        ChangeKind = 31
        ChangeOther = 50
    End Enum

    ''' <summary>
    ''' Apart from 100, which PRODUCE and PRODUCTION share, no value repeats, so a stored number
    ''' maps back to one name; members are not declared in numeric order, since 3 and 6 come after
    ''' 1000.
    ''' </summary>
    Public Enum RecordTypes As Integer
        _NA = -1
        ORDER_SUPPLIER = 1
        ORDER_SUPPLIER_ITEM = 2
        ORDER_CUSTOMER = 4
        ORDER_CUSTOMER_ITEM = 5
        INVOICE = 10
        INVOICE_ITEM = 11
        DELIVERY = 13
        DELIVERY_ITEM = 14
        OFFER = 16
        OFFER_ITEM = 17
        WAREHOUSE_RECEIPT_OF_GOODS = 19
        INTRASTAT_CODE_TABLE = 40
        PAYMENT_Document = 50
        PRODUCE = 100
        PERIOD_LOCK = 1000

        ''' <summary>
        ''' The record types that Security.Logger also names, on values not used above; each item
        ''' type again follows its document type.
        ''' </summary>
        ORDER_SUPPLIER_ITEM_MOVEMENT = 3
        ORDER_CUSTOMER_ITEM_MOVEMENT = 6
        WAREHOUSE_ID_Item = 20
        WAREHOUSE_ID_Item_INVOICE = 21
        WarehouseBarcode = 30
        CONTRACT_Maintenance = 60
        TimeSheet = 70
        TIMESHEET_ITEM = 71
        PURCHASE_COST = 80
        ''' <summary>
        ''' Because PRODUCTION aliases PRODUCE, both equal 100 and compare equal, and ToString of
        ''' 100 may give either name.
        ''' </summary>
        PRODUCTION = PRODUCE
        PRODUCTION_ITEM = 101
    End Enum

End Namespace

Namespace Printing

    ''' <summary>
    ''' No member is 0, so a default Quality holds a value outside the list.
    ''' </summary>
    Public Enum Quality As Integer
        Vysoka = 1
        Nizka = 2
        Stredni = 3
        Koncept = 4
    End Enum


    Public Enum DataPodavace As Integer
        JakoText = 1
        JakoInteger = 2
    End Enum

    Public Enum PocetKopiiProTisk As Integer
        JednaKopie = 1
        DleMnozstvi = 2
        IndividualniMnozstvi = 3
    End Enum

    ''' <summary>
    ''' Every value is distinct, so each number names exactly one print group; values grow down the
    ''' list until the end, where RKSVDoc 900009 and then 100066 and 100067 follow 1239925, the
    ''' largest, which fits easily in Integer.
    ''' </summary>
    Public Enum PrintGroups As Integer
        _NA = -1
        AdresniKarty = 1
        NakladoveListy = 2
        Faktury = 3
        Dobropisy = 4
        FakturySAlonzi = 5
        VydajoveDoklady = 6
        ReklamacniListy = 7
        ZpetneListy = 8
        Prijemky = 9
        Vydejky = 10
        Paragony = 11
        PrejimaciProtokoly = 12
        ObjednavkaUDodavatele = 13
        SeznamDoprav = 14
        VychystavaniZbozi = 15
        SeznamyVydanychDokladu = 16
        ChyboveProtokolyPrijatychDokladu = 17
        DochazkovySystem = 18
        PrijmoveDoklady = 20
        JednostranneZapocty = 22
        Zapocty = 23
        Pokladna = 25
        SkladovePodkarty = 26
        Smernice = 27
        SkladoveKarty = 28
        Inventury = 29
        BankovniVypisy = 30
        Pripominky = 31
        BankovniPrevody = 32
        Upominky = 33
        PracovniVykazy = 34
        Reklamace = 35
        ZasilkaDodavateli = 36
        LikvidacniProtokolyMajetku = 38
        PostovniPoukazky = 40
        Inventura_Rozdily = 49
        UCTO_InterniDoklad = 50
        UCTO_LikvidaceDokladu = 51
        UCTO_SouhrnnyPokladniDokladPrijmovy = 55
        UCTO_SouhrnnyPokladniDokladVydajovy = 56
        UCTO_SouhrnnyPokladniDokladPrijmovyMesicni = 57
        UCTO_SouhrnnyPokladniDokladVydajovyMesicni = 58
        UCTO_Rozvaha = 60
        UCTO_VykazZiskuAZtraty = 61
        UCTO_RozvahaVeZkracenemRozsahu = 62
        UCTO_VykazZiskuAZtratyVeZkracenemRozsahu = 63
        UCTO_InventarizaceUctu = 64
        SestavyDPH_SouhrnneHlaseni = 71
        SestavyDPH_PriznaniKDPH = 72
        SestavyDPH_SeznamDanovychDokladuDleRadkuPriznani = 73
        SestavyDPH_SouhrnneHlaseniKontrolniSeznam = 76
        ZalohoveFaktury = 81
        ObjednavkyOdberatelu = 90
        PrejimaciProtokolPripojenychDodacichListu = 95
        AdresniKarta_Partneri = 101
        UCTO_HlavniUcetniKniha = 105
        UCTO_Inventarizace = 106
        NakladoveListy_Archy = 150
        Manifest = 151
        SeznamManifestu = 152
        Produkty = 201
        Produkty_StitkyNaZbozi = 202
        SkladovaKarta_StitkyNaZbozi = 203
        DanovyDokladNaPrijatouPlatbu = 301
        PoptavkyUDodavatele = 302
        PoptavkyOdberatelu = 303
        NabidkyDodavatelu = 304
        NabidkyOdberatelum = 305
        SeznamUzivatelu = 401
        SeznamDopravSkupin = 402
        SeznamDoprav_Vybrane = 403
        SeznamSkladu = 411
        SeznamSkladu_Vybrane = 412
        SeznamSektoru = 413
        SeznamZon = 414
        SeznamPozic = 415
        SeznamStredisek = 417
        SeznamStredisek_Vybrane = 418
        Seznam_DynamickeInventuryDruhaFaze_VybraneProdukty = 421
        Seznam_DynamickeInventuryPrvniFaze_VybraneInventurniPrikazy = 422
        SeznamUzivatelu_Vybrane = 431
        SeznamBankovnichVypisu = 451
        SeznamBankovnichVypisu_Partner = 452
        SeznamBankovnichVypisu_Vybrane = 453
        VyplatniListky = 501
        NavrhyVyplat = 502
        PozicniStitky = 503
        SkladovePrevody = 600
        Objednavkyodberatelu_Predexpedice = 601
        MezipobockoveObjednavky = 602
        HromadneDodaciListy = 700
        SkladovePrijemky = 701
        InventarizaceSkladu = 702
        Sklad_StitkyNaPolice = 703
        Sklad_StitekMezistena = 704
        Vykryti_Objednavek_DodaciListy = 705
        ZpetnyListDodavatele = 750
        DodaciListKDanovemuDokladu = 800
        Objednavky_Seznam = 810
        Objednavky_Seznam_Partner = 811
        Kosik = 906
        RealizaceObjednavekNaZakaznika = 960
        Inventura_Uzavreni = 1002
        Eshop_PrihlasovaciInformace = 2001
        PrikayKJizde = 2100
        TiskPrehleduVydejek = 10552
        Vyroba = 60002
        VydaneDoklady_Seznam = 100060
        VydaneDoklady_Seznam_Partner = 100061
        VydaneDoklady_Seznam_DateRange = 100062
        PrijateDoklady_Seznam = 100065
        ObjednavkyKDodavatelum_Seznam = 100072
        IntervalovaExpedice = 1039001
        ExpediceKReseni = 1039002
        Objednavka_ProformaDL = 1039921
        RozvozovaPokladna = 1239921
        PokladniPrevod = 1239922
        MzdovaSkupina = 1239923
        SeznamStitku_Vybrane = 1239924
        SeznamStitku = 1239925
        RKSVDoc = 900009

        ''' <summary>
        ''' These two take 100066 and 100067, between PrijateDoklady_Seznam 100065 and
        ''' ObjednavkyKDodavatelum_Seznam 100072, even though they are declared last.
        ''' </summary>
        PrijateDoklady_SeznamDleOznaceni = 100066
        PrijateDodListy_SeznamDleOznaceni = 100067
    End Enum

    ''' <summary>
    ''' Vychozi 9 and Testovaci -99 sit outside the 1–3 run of Cislo, Text and Datum, and no member
    ''' is 0.
    ''' </summary>
    Public Enum QryType As Integer
        Cislo = 1
        Text = 2
        Datum = 3
        Vychozi = 9
        Testovaci = -99
    End Enum

End Namespace
Namespace Printing.VirtualPrint
    ''' <summary>
    ''' Default and Inherit alias Simplex, so all three equal 1 and a stored value cannot tell which
    ''' name was chosen; ToString may report any of them.
    ''' </summary>
    Public Enum DuplexType As Integer
        Simplex = 1
        Vertical = 2
        Horizontal = 3
        [Default] = Simplex
        Inherit = Simplex
    End Enum
    ''' <summary>
    ''' Inherit, Separatly and COmplete are second names for the three real values 1–3, so comparing
    ''' with Inherit is the same as comparing with UseGlobalSettings.
    ''' </summary>
    Public Enum PrintCopyTypes As Integer
        UseGlobalSettings = 1
        PrintCopyAsStandAloneTask = 2
        PrintCopyViaPrinterDriver = 3
        Inherit = UseGlobalSettings
        Separatly = PrintCopyAsStandAloneTask
        COmplete = PrintCopyViaPrinterDriver
    End Enum
End Namespace
Namespace Processing.Scheduller
    ''' <summary>
    ''' _NA is -1 and the periods run Day 1 to Year 4; 0 has no name, so a default TaskPeriod is
    ''' neither _NA nor a period.
    ''' </summary>
    Public Enum TaskPeriod As Integer
        _NA = -1
        Day = 1
        Week = 2
        Month = 3
        Year = 4
    End Enum

    ''' <summary>
    ''' EveryWeek is 0, so a new WeekInYearOptions variable means EveryWeek until it is set.
    ''' </summary>
    Public Enum WeekInYearOptions As Integer
        EveryWeek = 0
        FirstWeekOnly = 1
        ExceptFirstWeek = 2
    End Enum

    ''' <summary>
    ''' Numbering matches System.DayOfWeek (Sunday 0, Monday 1 through Saturday 6), so
    ''' CType(CInt(someDate.DayOfWeek), DaysInWeek) gives the same day; Su is declared last but is
    ''' the 0 default.
    ''' </summary>
    Public Enum DaysInWeek As Integer
        [Mo] = 1
        [Tu] = 2
        [We] = 3
        [Th] = 4
        [Fr] = 5
        [Sa] = 6
        [Su] = 0
    End Enum

    ''' <summary>
    ''' Values are sparse (0, 5, 7, 10, 110 and 100001), and StandardTaskSet, not _NA, is the 0
    ''' default.
    ''' </summary>
    Public Enum TaskTypes As Integer
        _NA = -1
        StandardTaskSet = 0
        EDIDocumentDownload = 5
        EDIOrderSend = 7
        AutoCreateDeliveryNotes = 10
        LicenceSet = 110
        SystemDailyTask = 100001
    End Enum

    ''' <summary>
    ''' Each interrupted result is its uninterrupted counterpart plus 4: ResultOK 1 becomes
    ''' ResultInterrupted 5, ResultWarning 2 becomes 6, ResultError 3 becomes 7 and
    ''' ResultWarningError 4 becomes 8, so a value of 5 or more marks any interrupted run.
    ''' </summary>
    Public Enum TaskResults As Integer
        _NA = -1
        ResultOK = 1
        ResultWarning = 2
        ResultError = 3
        ResultWarningError = 4
        ResultInterrupted = 5
        ResultInterruptedWarning = 6
        ResultInterruptedError = 7
        ResultInterruptedWarningError = 8
    End Enum

    ''' <summary>
    ''' once is 0 and therefore the default of a new RepeatOptions.
    ''' </summary>
    Public Enum RepeatOptions As Integer
        [once] = 0
        [repated] = 1
    End Enum
    ''' <summary>
    ''' Minute is 0, so an Interval left unset means Minute.
    ''' </summary>
    Public Enum Interval As Integer
        Minute = &H0
        Hour = &H1
    End Enum
End Namespace
Namespace Projects.Scheduller

    ''' <summary>
    ''' All is -1 and MyGroup is 0, so a default ListGroupStyle is MyGroup; 3 and 4 are unused
    ''' before ToPublish 5.
    ''' </summary>
    Public Enum ListGroupStyle
        All = -1
        MyGroup = 0
        ImAttached = 1
        ImWatching = 2
        ToPublish = 5
    End Enum

    ''' <summary>
    ''' Finished is 2 and 1 is unused; All is declared last, but Active 0 is the default.
    ''' </summary>
    Public Enum ListTermViewType
        Active = 0
        Finished = 2
        All = -1
    End Enum

    ''' <summary>
    ''' Three values reuse another member's digit: Finished 22 follows InProgress 2, and
    ''' ClosedNotPublished 32 and ClosedPublished 33 follow Closed 3. Numeric order is therefore not
    ''' the listed order, so a test such as state &gt;= Closed also matches Finished, Canceled and
    ''' Refused.
    ''' </summary>
    Public Enum TaskProcessingStates As Integer
        _notset = -1
        <Description("Přijato")> Received = 0
        <Description("Přidělěno")> Assigned = 1
        <Description("Probíhá")> InProgress = 2
        <Description("Dokončeno")> Finished = 22
        <Description("Uzavřeno")> Closed = 3
        <Description("Uzavřeno (nepublikováno)")> ClosedNotPublished = 32
        <Description("Uzavřeno (publikováno)")> ClosedPublished = 33
        <Description("Uzavřeno (zrušeno)")> Canceled = 4
        <Description("Uzavřeno (zamítnuto)")> Refused = 5
    End Enum

    ''' <summary>
    ''' The hex literals are plain 5, 6, 7 and 15, and IsClosed is 100, so sorting by value puts
    ''' IsClosed last.
    ''' </summary>
    Public Enum TasktStates As Integer
        _NA = -1
        IsNew = 0
        InProgress = 1
        IsWaitingForCustomerInteraction = &H5
        IsWaitingForCustomerPaymentConfirmation = &H6
        IsPaymentConfirmed = &H7
        IsChanged = &HF
        IsClosed = 100
    End Enum

End Namespace
Namespace Prices.Policy

    Public Enum PriceLevelPriorities As Integer
        PriorityOnDiscount = 0
        PriorityOnStoredPrice = 1
    End Enum

    ''' <summary>
    ''' The 0 default is _Standardni, not _Nenastaveno -1, so a field that is never assigned reads
    ''' as _Standardni.
    ''' </summary>
    Public Enum TypSlevy As Integer
        _Nenastaveno = -1
        _Standardni = 0
        _PomerMOCMarze = 1
    End Enum

    Public Enum RefferencePriceLevel As Integer
        SystemDefault = 0
        BaseLevel = 1
        Price2 = 2
    End Enum

End Namespace
Namespace Prices.Product

    Public Enum RCPriceRuleModes As Integer
        _NA = -1
        <Description("První platná hodnota")> FirstValue = 1
        <Description("Průměr platných hodnot")> Average = 2
    End Enum

    ''' <summary>
    ''' Values match Policy.TypSlevy member for member (-1, 0 and 1), so converting through Integer
    ''' between the two enums keeps the same member name.
    ''' </summary>
    Public Enum TemporaryTypSlevy As Integer 'Policy.TypSlevy
        _Nenastaveno = -1 'Policy.TypSlevy._Nenastaveno
        _Standardni = 0 'Zadaná sleva
        _PomerMOCMarze = 1 'Poměr MOC / MARŽE
    End Enum

    ''' <summary>
    ''' Values are 1, 2, 3 and 9, since &amp;H2 and &amp;H3 are plain 2 and 3; no member is 0, so an
    ''' unset UpdatePriceCondition matches none.
    ''' </summary>
    Public Enum UpdatePriceCondition As Integer
        _NA = -1
        All = 1
        NewBigger = &H2
        NewSmaller = &H3
        NullOnly = 9   'Null Only - pouze tehdy, když je v poli volná sloupec existující hodnota ..
    End Enum

    ''' <summary>
    ''' Every value is negative, and each _OnStock variant is its base value minus 200; for example,
    ''' BestPrice_2 -11 becomes BestPrice_2_OnStock -211.
    ''' </summary>
    Public Enum RCPriceRuleVariables As Integer
        _NA = -1
        <Description("Vážený průměr skladových položek")> AverageWhsPrice = -25
        <Description("1. Nejlepší cena")> BestPrice_1 = -10
        <Description("2. Nejlepší cena")> BestPrice_2 = -11
        <Description("3. Nejlepší cena")> BestPrice_3 = -12
        <Description("1. Nejlepší cena (pokud je skladem)")> BestPrice_1_OnStock = -210
        <Description("2. Nejlepší cena (pokud je skladem)")> BestPrice_2_OnStock = -211
        <Description("3. Nejlepší cena (pokud je skladem)")> BestPrice_3_OnStock = -212
    End Enum

    ''' <summary>
    ''' Each Description names the same sources as the member name, in the same order,
    ''' comma-separated in the two-source cases; PriceList_Stock is the 0 default.
    ''' </summary>
    Public Enum RCPriceCondtionValueSource As Integer
        <Description("Ceník,Sklad")> PriceList_Stock = 0
        <Description("Sklad,Ceník")> Stock_PriceList = 1
        <Description("Ceník")> PriceList = 2
        <Description("Sklad")> Stock = 3
    End Enum

End Namespace
Namespace Prices
    ''' <summary>
    ''' Both formulas use PC and NC: with PC 120 and NC 100, TradingMargin gives (20 / 100) * 100 =
    ''' 20, while ProfitMargin gives (20 / 120) * 100 ≈ 16.67. TradingMargin is 2 and ProfitMargin
    ''' is 1 despite their declared order, and no member is 0.
    ''' </summary>
    Public Enum MarginCalculatorModes As Integer
        <Description("Obchodní přirážka = ((PC - NC) / NC) * 100")> TradingMargin = 2
        <Description("Marže = ((PC - NC) / PC) * 100")> ProfitMargin = 1
    End Enum
End Namespace
Namespace Payments
    ''' <summary>
    ''' Values are spread widely and not ascending, from -1 up to 100011, and none repeats, so each
    ''' number names one document type.
    ''' </summary>
    Public Enum PaymentDocTypes As Integer
        ''' <summary>
        ''' Browsable(False) keeps _NA out of property grids and other components that honour
        ''' BrowsableAttribute.
        ''' </summary>
        <Browsable(False)> _NA = -1
        <Description("Bankovní doklad")> BankovniPrevod = 1
        <Description("Příjmový doklad")> PrijmovyDoklad = &H2
        ''' <summary>
        ''' &amp;H14 is hexadecimal, so VydajovyDoklad equals 20, not 14.
        ''' </summary>
        <Description("Výdajový doklad")> VydajovyDoklad = &H14
        <Description("Doklad o zápočtu")> Zapocet = 3

        <Description("Faktoring")> Factoring = 200
        <Description("Dorovnání (odpis rozdílu)")> HaleroveDorovnani = 999
        <Description("Kurzové rozdíly (odpis rozdílu)")> KurzovyRozdil = 9998
        <Description("Nevymahatelné pohledávky (odpis)")> OdpisNevymahtelnePohledavky = 9999
        <Description("Účetní odpis pohledávky")> UcetniOdpisPohledavky = 99991
        <Description("Účetní odpis závazku")> UcetniOdpisZavazku = 99992
        <Description("Úvěr (úvěrová smlouva)")> Uver = 600

        <Description("Balík pohledávek")> BalikPohledavek = 300
        <Description("Výpis platební karty")> PlatebniKarta = 30
        <Description("Výpist platební brány (GoPay)")> PlatebniBranaGoPay = 31
        <Description("Výpist platební brány (Payout)")> PlatebniBranaPayout = 32
        <Description("Přecenění")> Preceneni = 88010
        <Description("Zálohová platba (zálohová faktura)")> ZalohovaPlatba = 99993

        <Description("Skonto (přecenění)")> Skonto = 100010
        <Description("Storno")> Storno = 100011

    End Enum

    ''' <summary>
    ''' Only Transfer and Voucher carry WireTransferCustomerOnly, so reflection over the members
    ''' finds it on those two alone; _NA is -1 and no member is 0.
    ''' </summary>
    Public Enum PaymentMethods As Integer
        <Description("(nenastaveno)")> _NA = -1
        <Description("Hotovost (při převzetí zboží)")> Cash = 1
        <WireTransferCustomerOnly()> <Description("Převodní příkaz - na splatnost (po dodání zboží)")> Transfer = 2
        <Description("Platební karta (při převzetí zboží)")> CardPersonally = 3
        <Description("Převodní příkaz - předem (před dodáním zboží)")> Before = 4
        <WireTransferCustomerOnly()> <Description("Poštovní poukázka (po dodání zboží)")> Voucher = 5
        <Description("Dobírka (při převzetí zboží)")> DeliveryCash = 6
        <Description("Platební brána GoPay (při odeslání objednávky)")> GoPay = 7
        <Description("Platební brána Payout (při odeslání objednávky)")> Payout = 8
    End Enum

    ''' <summary>
    ''' Being 0, NotSetCashOnly is what an unassigned PaymentTypes holds; CashOnly 1 is a separate
    ''' value, so a test for CashOnly does not match it.
    ''' </summary>
    Public Enum PaymentTypes As Integer
        _NA = -1
        NotSetCashOnly = 0
        CashOnly = 1
        Wiretransfer = 2
        ''' <summary>
        ''' Another name of NotSetCashOnly: a customer with no payment type set pays in cash.
        ''' </summary>
        Cash = NotSetCashOnly
    End Enum

End Namespace
Namespace Warehouse.Inventory

    Public Enum InventoryType As Integer
        FullInventory = 1
        CycleCount = &H2
        FastInventory = 3
    End Enum

    ''' <summary>
    ''' ToCheck is 0 and therefore the default; because Finished shares Checked's value 2, ToString
    ''' of 2 may give either name.
    ''' </summary>
    Public Enum OrderStatus As Integer
        <Description("Ke kontrole")> ToCheck = 0
        <Description("Probíhající")> Running = 1
        <Description("Zkontrolováno")> Checked = &H2
        <Description("K dořešení")> ToSolve = 3
        <Description("Ověřené")> Verified = &H4
        ' Name the physical protocol uses for a finished (checked) order.
        Finished = Checked
    End Enum

    ''' <summary>
    ''' No member is 0; the values run Started 1, Phase1Done 2 and Phase2Done 3, so value order
    ''' follows the order of the names.
    ''' </summary>
    Public Enum InventoryStatus As Integer
        Started = 1
        Phase1Done = &H2
        Phase2Done = 3
    End Enum

    Public Enum ProtocolType As Integer
        PositionCorrections = 1
        PhysicalCorrections = &H2
    End Enum

    ''' <summary>
    ''' Values 0–4 and 6–9 are used and 5 is skipped; None is the 0 default.
    ''' </summary>
    Public Enum PresetChangeType As Integer
        None = 0
        CheapestSupplierAndPricelistPrice = 1
        CheapestSupplierAndCurrentPurchasePrice = 2
        MainSupplierAndAverageStockPrice = 3
        MainSupplierWithoutPriceChange = 4
        SetIsIgnored = &H6
        SetNote = &H7
        SetOneSupplierAndCurrentPurchasePrice = 8
        SetOneSupplierAndRefferencePrice = &H9
    End Enum

    ''' <summary>
    ''' _NA is 0 here rather than -1, so an unset ConvertorItemInsertType is _NA.
    ''' </summary>
    Public Enum ConvertorItemInsertType As Integer
        _NA = 0
        AutoMatch = 1
        Manual = 2
    End Enum

    ''' <summary>
    ''' NotFinnished is 0, so a result that is never set reads as NotFinnished, and each value 1–4
    ''' has its own Description.
    ''' </summary>
    Public Enum FinnishedResult As Integer
        <Description("Nedokončeno")> NotFinnished = 0
        <Description("Bez rozdílu")> NoDifferences = 1
        <Description("Kontrola rozdílů")> CheckingDifferences = 2
        <Description("Rozdíly přeskočeny")> CheckingDifferencesSkipped = 3
        <Description("Ukončeno ručně")> ManuallyFinnished = 4
    End Enum

End Namespace
Namespace Warehouse.Locations
    ''' <summary>
    ''' Values 1 to 15 run without gaps after _NA -1, so each number up to 15 names one movement
    ''' type, including Maintenance 13 and CheckTransfer 14.
    ''' </summary>
    Public Enum DynamicLocationMovementType As Integer
        _NA = -1
        AutoRelease = 1
        TerminalRelease = 2
        CheckDelivery = 3
        LocationIn = 4
        LocationOut = 5
        LocationInventory = 6
        LocationTransfer = 7
        LocationSearchProduct = 8
        ManualEdit = 9
        RetailSale = 10
        Production = 11
        DynamicInventory = 12
        Maintenance = 13 'Zrušeno
        CheckTransfer = 14 'Zrušeno
        ManualCreateTransfer = 15
    End Enum
    ''' <summary>
    ''' The number that opens each Description differs from the member value: Receiving 2 shows 1,
    ''' Picking 1 shows 2, Regular 0 shows 3 and Pallet 3 shows 4, so sorting by that text and
    ''' sorting by value give different orders.
    ''' </summary>
    Public Enum PositionType As Integer
        <Description("3 - Běžná")> Regular = 0
        <Description("2 - Vychystávací")> Picking = 1
        <Description("1 - Přijímací")> Receiving = &H2
        <Description("4 - Paletová")> Pallet = 3
    End Enum
End Namespace

Namespace Users.Access

    ''' <summary>
    ''' Catalogs 1 has AccessEntry with no argument, while Catalog_Tecdoc 1001 and Catalog_Cross
    ''' 1002 pass AccessEntries.Catalogs to it. Cross 1003 and TecDoc 1004 carry no attributes, so
    ''' reflection finds neither AccessEntry nor Description on them, and Catalog_Cross has no
    ''' Description either.
    ''' </summary>
    Public Enum AccessEntries As Integer

        <Description("Katalogy & hledání")>
        <AccessEntry()>
        Catalogs = 1

        <Description("Katalog TecDOC")>
        <AccessEntry(AccessEntries.Catalogs)>
        Catalog_Tecdoc = 1001

        <AccessEntry(AccessEntries.Catalogs)>
        Catalog_Cross = 1002

        Cross = 1003
        TecDoc = 1004

    End Enum

    ''' <summary>
    ''' ID is a plain Integer, so an AccessEntries value widens to it without a cast, while the
    ''' reverse needs CType under Option Strict.
    ''' </summary>
    Public Interface IControler
        Sub AccessDeniedDialog(ID As Integer)
    End Interface

End Namespace
