' Enumerations for accounting: journal link and record types, journal lock state, account side,
' closing operations, VAT rate kinds, and accounting scopes with their groups and sources. Several
' members carry System.ComponentModel Description attributes, which code can read by reflection as
' display text. Many enums use -1 for "not set". A variable that has not been assigned holds 0,
' and 0 means a real member in some enums but matches no member in others.
Option Explicit On
Imports System.ComponentModel

Namespace Accounting
    ''' <summary>
    ''' (DeployScript OK) Typ vazby dokladu
    ''' </summary>
    Public Enum TypVazbyDeniku
        ''' <summary>
        ''' _NA = -1 means no link. An unassigned variable of this type holds 0, which is none of
        ''' the named values.
        ''' </summary>
        _NA = -1
        ''' <summary>
        ''' Doklad
        ''' </summary>
        VazbaNa_Doklad = 1
        ''' <summary>
        ''' Projizdi sklad
        ''' </summary>
        VazbaNa_VydejPrijem = 2
        ''' <summary>
        ''' Projizdi uhradu
        ''' </summary>
        VazbaNa_Uhradu = 3
        ''' <summary>
        ''' Projizdi zapocet
        ''' </summary>
        VazbaNa_Zapocet = 4
    End Enum
    ''' <summary>
    ''' (DeployScript OK) Typy zaznamu deniku
    ''' </summary>
    Public Enum TypZaznamuDeniku
        ''' <summary>
        ''' Values are not contiguous: 5 is unused and the last three are 99, 80 and 90, so they
        ''' cannot serve as a dense range or an array index.
        ''' </summary>
        PolozkaDokladu = 1
        PolozkyDokladuDPH = 2
        ''' <summary>
        ''' Zaznam
        ''' </summary>
        Uhrada = 3
        ProuctovaniZalohy = 4
        SkladovyPohyb = 6

        ''' <summary>
        ''' Vazba na Pohledavky v tabulce doklad.
        ''' </summary>
        VznikZavazkuPohledavky = 99
        ''' <summary>
        ''' Zaznam
        ''' </summary>
        DPHkZaloze = 80
        InterniDoklad = 90
    End Enum
    ''' <summary>
    ''' (DeployScript OK) Zamezeni zapisu do deniku
    ''' </summary>
    Public Enum StavZamku
        ''' <summary>
        ''' _NA lies outside the two real states, so a default-initialised value reads as Odemceno
        ''' (0).
        ''' </summary>
        _NA = -1
        Odemceno = 0
        Uzamceno = 1
    End Enum
    ''' <summary>
    ''' (DeployScript OK) Strana uctu v deniku
    ''' </summary>
    Public Enum StranaUctu
        ''' <summary>
        ''' neni_ = 0 is what an unassigned value holds; MD and DL are the two real sides.
        ''' </summary>
        neni_ = 0
        MD = 1
        DL = 2
    End Enum
    ''' <summary>
    ''' OK Typ uzavekove operace
    ''' </summary>
    Public Enum TypOperace
        ''' <summary>
        ''' Standard = -1 lies outside the numbered closing operations 1 to 6, so any value above 0
        ''' is one of them.
        ''' </summary>
        Standard = -1
        UzaverkoveOperace_1 = 1
        UzaverkoveOperace_2 = 2 'new
        UzaverkoveOperace_3 = 3 'not update
        UzaverkoveOperace_4 = 4 'old
        UzaverkoveOperace_5 = 5 'account status modified
        UzaverkoveOperace_6 = 6 'mutual clear new version
    End Enum

    ''' <summary>
    ''' ARES = 0 is also what an unassigned CheckerType variable holds.
    ''' </summary>
    Public Enum CheckerType
        ARES = 0
        VIES = 1
        ZRSR = 2
    End Enum
    ''' <summary>
    ''' Určuje typ účetní operace
    ''' </summary>
    Public Enum OperationTypes
        ''' <summary>
        ''' No explicit values are given, so regular is 0, initial 1 and finalize 2. Reordering the
        ''' members would change these numbers.
        ''' </summary>
        <Description("Běžná operace")>
        regular
        <Description("Počáteční stav")>
        initial

        <Description("Uzávěrka")>
        finalize
    End Enum
    ''' <summary>
    ''' Definuje, které klíče hledat jako vstupní parametry účetního deníku
    ''' </summary>
    Public Enum CustomPurposes
        ''' <summary>
        ''' Standardní mód
        ''' </summary>
        _default = -1
        VAT = 1
        COSTS = 2
    End Enum
    Public Enum AresSubjectType
        NoTypInfo = -1
        FyzickaOsobaNazapsanavOR = 101
        FyzickaOsobaPodnikajiciDleJinychZakonu = 105
        SpolecnostsRucenimOmezenym = 112
        AkciovaSpolecnost = 121
        Zahranicni = 424
    End Enum

    <Description("Okruhy účetních operací")>
    Public Enum AccountingScopes
        <Description("Závazky")>
        Debts = 1
        <Description("Pohledávky za zboží")>
        Debts_Goods = 11
        <Description("Pohledávky za služby")>
        Debts_Services = 12
        <Description("Pohledávky - spotřeba ")>
        Debts_Overhead = 33
        <Description("Pohledávky sleva")>
        Debts_Discount = 14
        <Description("Pohledávky za majetek")>
        Debts_Property = 55
        <Description("Pohledávky zaokrouhlení")>
        Debts_Rounding = 16
        <Description("Cenina")>
        Debts_Valuable = 17
        <Description("Zálohová platba")>
        Debts_AdvancePayment = 18
        <Description("Korekce ceny")>
        Debts_PriceCorrection = 19

        <Description("Bonusová položka")>
        Debts_BonusItem = 101

        <Description("Pohledávky")>
        Receivables = 2
        <Description("Pohledávky za zboží")>
        Receivables_Goods = 21
        <Description("Pohledávky za služby")>
        Receivables_Services = 22
        <Description("Pohledávky - spotřeba ")>
        Receivables_Overhead = 23
        <Description("Pohledávky sleva")>
        Receivables_Discount = 24
        <Description("Pohledávky za majetek")>
        Receivables_Property = 25
        <Description("Pohledávky zaokrouhlení")>
        Receivables_Rounding = 26
        <Description("Cenina")>
        Receivables_Valuable = 27
        <Description("Zálohová platba")>
        Receivables_AdvancePayment = 28
        <Description("Korekce ceny")>
        Receivables_PriceCorrection = 29

        <Description("Bonusová položka")>
        Receivables_BonusItem = 201

        ''' <summary>
        ''' The warehouse scopes follow the same parent-digit pattern: 3 with 31 and 32, and 4 with
        ''' 41 and 42.
        ''' </summary>
        Warehouse_Income = 3
        Warehouse_Income_Goods = 31
        Warehouse_Income_Material = 32
        Warehouse_Outcome = 4
        Warehouse_Outcome_Goods = 41
        Warehouse_Outcome_Material = 42
        Treasure = 5
        Bank = 6
        OtherPayment = 7
        ''' <summary>
        ''' MutualClearing and Factoring use 80 and 81, and advance payments use 90 and 91, so they
        ''' have no single-digit parent here.
        ''' </summary>
        MutualClearing = 80
        Factoring = 81

        AdvancePayments_Issued = 90
        AdvancePayments_Received = 91

        InternalDocument = 1000
    End Enum

    <Description("Nadřazené okruhy účetních operací")>
    Public Enum AccountingScopeGroups
        Debts = 1
        Receivables = 2
        Warehouse_Income = 3
        Warehouse_Outcome = 4
        <Description("Pokladna")>
        Treasure = 5
        <Description("Banka")>
        Bank = 6
        AdvancePayments = 7
        <Description("Převodové účty")>
        TransferAccounts = 8
    End Enum

    <Description("Zdroje dat pro účetnictví")>
    Public Enum AccountingScopeSources
        <Description("Pochází z dokladů")>
        documents = 1
        <Description("Pochází se skladových dokladů")>
        warehouse = 2
        <Description("Pochází z úhrad")>
        payments = 3
    End Enum

    ''' <summary>
    ''' Typy sazeb DPH
    ''' </summary>
    ''' <remarks>
    ''' (DeployScript OK)
    ''' </remarks>
    Public Enum VATRateTypes
        _notset = -1
        Standard = 16028
        Reduced1st = 162211
        Reduced2nd = 162212
        Reduced3rd = 16029
        Zero = 15938
        ''' <summary>
        ''' Reduced is an alias with the same value 162211 as Reduced1st, so converting that number
        ''' to text gives only one of the two names.
        ''' </summary>
        Reduced = Reduced1st
    End Enum

    ''' <summary>
    ''' Typ navazneho dokladu
    ''' </summary>
    ''' <remarks>
    ''' (DeployScript OK)
    ''' </remarks>
    <Description("Primární doklady k účetnímu záznamu")>
    Public Enum PrimaryDocumentKinds
        <Description("Přijatý/vydaný doklad")>
        Invoices = 1
        <Description("Příjemka/výdejka")>
        DeliveryNotes = 2
    End Enum
End Namespace
