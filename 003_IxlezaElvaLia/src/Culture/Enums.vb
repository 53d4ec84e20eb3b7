' Defines the shared enumerations for culture-related values: phone-check results, calendar units,
' languages, countries, currencies, payment methods and periods. Most members carry a
' System.ComponentModel Description with Czech display text, and a few also carry SQLCollation or
' ACurrency attributes. Several enums declare extra names equal to an existing member, so one
' number answers to more than one name and Enum.ToString may return either of them. An implicit
' value is the previous value plus one, so inserting a member in the middle of an implicitly
' numbered run renumbers everything after it.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.SQLClient

Namespace Culture


    ''' <summary>
    ''' Enumerace různých dostupných stavů výstupu analyzéru telefonních čísel.
    ''' </summary>
    Public Enum PhoneAnalyzerStatuses
        ''' <summary>
        ''' _na is -1 and Empty is 0. The valid outcomes take 1 to 3 and the invalid ones take 4 and
        ''' 5, so each group sits in a contiguous range.
        ''' </summary>
        _na = -1
        Empty = 0
        Valid = 1
        Valid_MissingPrefix = 2
        Valid_UnknownPrefix = 3
        Invalid = 4
        Invalid_UnsupportedChracter = 5
    End Enum

    ''' <summary>
    ''' Enumerace čtvrtletí roku.
    ''' </summary>
    Public Enum Quarters
        ''' <summary>
        ''' The quarters are numbered from 1, so the quarter of month m is (m - 1) \ 3 + 1; for
        ''' example, month 8 gives Q3. The value 0 has no name.
        ''' </summary>
        Q1 = 1
        Q2 = 2
        Q3 = 3
        Q4 = 4
    End Enum

    ''' <summary>
    ''' Enumeration of a days of week
    ''' </summary>
    Public Enum DaysOfWeek
        ''' <summary>
        ''' Monday is 1 and Sunday is 7. System.DayOfWeek also numbers Monday 1 but gives Sunday 0,
        ''' so a direct cast leaves Sunday with no name here.
        ''' </summary>
        Pondeli = 1
        Utery = 2
        Streda = 3
        Ctvrtek = 4
        Patek = 5
        Sobota = 6
        Nedele = 7
    End Enum

    ''' <summary>
    ''' The values follow declaration order, not period length: Day is 3 while Month is 2, so
    ''' comparing the numbers does not rank the periods by length.
    ''' </summary>
    Public Enum InvoicingPeriod
        _NA = -1
        <Description("Každý týden")> OneWeek = 0
        <Description("Každý 2 týdny")> TwoWeeks = 1
        <Description("1 x za měsíc")> Month = 2
        <Description("Každý den")> Day = 3
    End Enum


    ''' <summary>
    ''' Enumerace všech aktuálně podporovaných jazyků.
    ''' </summary>
    Public Enum Languages
        _NA = -1
        ''' <summary>
        ''' Only cs and pl carry an SQLCollation. The rest take implicit values, from en at 2
        ''' through hr at 21.
        ''' </summary>
        <Description("Česky")> <SQLCollation(SQLClient.Collations.Czech_CI_AS)> cs = 0
        <Description("Polski")> <SQLCollation(SQLClient.Collations.Polish_CI_AS)> pl
        <Description("English (UK)")> en
        <Description("Deutsch")> de
        <Description("Slovensky")> sk
        <Description("Maďarština")> hu
        <Description("Holandština")> nl
        <Description("Ruština")> ru
        <Description("Estonština")> et
        <Description("Lotyšština")> lv
        <Description("Litevština")> lt
        <Description("Arabština")> ar
        <Description("Franzouzština")> fr
        <Description("Italština")> it
        <Description("Portugalština")> pt
        <Description("Rumunština")> ro
        <Description("Španělština")> es
        <Description("Turečtina")> tr
        <Description("Bulharština")> bg
        <Description("Slovinština")> sl
        <Description("Srbština")> sr
        <Description("Chorvatština")> hr

        ''' <summary>
        ''' gr restarts the numbering at 25, so 22 to 24 have no name and da through ua become 26 to
        ''' 30.
        ''' </summary>
        <Description("Řečtina")> gr = 25
        <Description("Dánština")> da
        <Description("Finština")> fi
        <Description("Lucemburština")> lb
        <Description("Švédština")> sv
        <Description("Ukrajina")> ua

        ''' <summary>
        ''' The key of a text that stands for every language (the SEO templates, the fallback of a
        ''' localized text). It is -1, the key the localized-text readers fall back to (Seo.Modul
        ''' reads it by this name). Undefined, hidden and End are other names of it.
        ''' </summary>
        NeutralAndAgnostic = _NA
        Undefined = NeutralAndAgnostic
        hidden = NeutralAndAgnostic
        [End] = NeutralAndAgnostic

    End Enum

    Public Enum CountryGroups
        ''' <summary>
        ''' NotSet is 0, the default value of an unassigned variable of this type.
        ''' </summary>
        <Description("(nenastaveno)")> NotSet = 0
        <Description("EHS")> EHS = 1
        <Description("Ostatní")> Other = 2
    End Enum

    Public Enum DateTimeFormat
        LongDate = 0
        ShortDate = 1
        LongTime = 2
        ShortTime = 3
        LongDateTime = 4
        ShortDateTime = 5
    End Enum

    Public Enum Mesice
        ''' <summary>
        ''' The members are numbered 1 to 12 like DateTime.Month, so a month number casts straight
        ''' to its member.
        ''' </summary>
        <Description("Leden")> Leden = 1
        <Description("Únor")> Unor = 2
        <Description("Březen")> Brezen = 3
        <Description("Duben")> Duben = 4
        <Description("Květen")> Kveten = 5
        <Description("Červen")> Cerven = 6
        <Description("Červenec")> Cervenec = 7
        <Description("Srpen")> Sprpen = 8
        <Description("Září")> Zari = 9
        <Description("Říjen")> Rijen = 10
        <Description("Listopad")> Listopad = 11
        <Description("Prosinec")> Prosinec = 12
    End Enum

    Public Enum PaymentMethods
        ''' <summary>
        ''' No member is 0, so a default PaymentMethods value is neither _NA nor a payment method.
        ''' Only Transfer and Voucher carry WireTransferCustomerOnly.
        ''' </summary>
        <Description("(nenastaveno)")> _NA = -1
        <Description("Hotovost (při převzetí zboží)")> Cash = 1
        <WireTransferCustomerOnly> <Description("Převodní příkaz - na splatnost (po dodání zboží)")> Transfer = 2
        <Description("Platební karta (při převzetí zboží)")> CardPersonally = 3
        <Description("Převodní příkaz - předem (před dodáním zboží)")> Before = 4
        <WireTransferCustomerOnly> <Description("Poštovní poukázka (po dodání zboží)")> Voucher = 5
        <Description("Dobírka (při převzetí zboží)")> DeliveryCash = 6
        <Description("Platební brána GoPay (při odeslání objednávky)")> GoPay = 7
        <Description("Platební brána Payout (při odeslání objednávky)")> Payout = 8
    End Enum

    Public Enum Perioda
        _NA = -1
        ''' <summary>
        ''' Rok jumps to 6, which leaves 5 unnamed.
        ''' </summary>
        <Description("Den")> Den = 1
        <Description("Týden")> Tyden = 2
        <Description("Měsíc")> Mesic = 3
        <Description("Čtvrtletí")> Ctvrtleti = 4
        <Description("Rok")> Rok = 6
        <Description("Desetiletí")> Desetileti = 7
    End Enum

    Public Enum CountryListOptions
        ''' <summary>
        ''' The implicit values are Primary 0, Primary_Accessible 1, Primary_Accessible_Neighbours
        ''' 2, All 3 and Empty 4.
        ''' </summary>
        Primary
        Primary_Accessible
        Primary_Accessible_Neighbours
        All
        Empty

        ''' <summary>
        ''' CoreCountries (primary, accessible and neighbouring countries, the ones with a flag) plus
        ''' CountriesWithoutFlag (the rest of the world) gives All; ISOCodes_ISO3166 is the whole list.
        ''' </summary>
        CoreCountries = Primary_Accessible_Neighbours
        ''' <summary>
        ''' This evaluates to 3 - 2 = 1, the same number as Primary_Accessible, so a value of 1
        ''' equals both names.
        ''' </summary>
        CountriesWithoutFlag = All - Primary_Accessible_Neighbours
        ISOCodes_ISO3166 = All
    End Enum

    'specifies info related to countries
    Public Enum CountryInfoFlags
        ''' <summary>
        ''' The values run 0 to 3 in order and there is no Flags attribute, so each value is a
        ''' single choice rather than a bit to combine.
        ''' </summary>
        primary
        preffered
        neighbour
        other
    End Enum

    'seznam dostupných zemí
    Public Enum CountryModels
        ''' <summary>
        ''' The implicit values give Slovakia 1 through Russia 7. Explicit numbering then continues
        ''' without a gap from Estonia at 8 to UnitedKingdom at 29, followed by SvkCzk at 30 and U
        ''' at 31.
        ''' </summary>
        _Custom_ = -1
        <Description("Česká Republika")> CzechRepublic = 0

        <Description("Slovensko")> Slovakia
        <Description("Polsko")> Poland
        <Description("Německo")> Germany
        <Description("Maďarsko")> Hungary
        <Description("Rakousko")> Austria
        <Description("Ukraina")> Ukraine
        <Description("Ruská federace")> Russia

        <Description("Estonsko")> Estonia = 8
        <Description("Litva")> Latvia = 9
        <Description("Řecko")> Grrece = 10
        <Description("Bulharsko")> Bulgaria = 11
        <Description("Francie")> France = 12
        <Description("Rumunsko")> Romania = 13
        <Description("Holandsko")> Neederland = 14
        <Description("Belgie")> Belgium = 15
        <Description("Chorvatsko")> Croatia = 16
        <Description("Kypr")> Cyprus = 17
        <Description("Dánsko")> Denmark = 18
        <Description("Finsko")> Finland = 19
        <Description("Irsko")> Ireland = 20
        <Description("Itálie")> Italy = 21
        <Description("Lotyšsko")> Lithuania = 22
        <Description("Lucembursko")> Luxembourg = 23
        <Description("Malta")> Malta = 24
        <Description("Portugalsko")> Portugal = 25
        <Description("Slovinsko")> Slovenia = 26
        <Description("Španělsko")> Spain = 27
        <Description("Švédsko")> Sweden = 28
        <Description("Velká Británie")> UnitedKingdom = 29
        ' Models the documents use beside the countries above.
        <Description("Slovensko / Česká Republika")> SvkCzk = 30
        <Description("U")> U = 31
    End Enum
    Public Enum Currencies
        ''' <summary>
        ''' NONE is another name for _notset at -1, and _unknown is 143. The currency values are
        ''' explicit and far from sequential, so none can be inferred from its position.
        ''' </summary>
        _notset = -1
        _unknown = 143
        NONE = _notset

        ''' <summary>
        ''' Only CZK, EUR, PLN, SKK and USD carry an ACurrency attribute; each has the same format
        ''' pattern and its own symbol string.
        ''' </summary>
        <ACurrency("# ### ##0.00", "Kč")> CZK = 144
        <ACurrency("# ### ##0.00", "")> EUR = 15907
        <ACurrency("# ### ##0.00", "zlt.")> PLN = 16034
        <ACurrency("# ### ##0.00", "Sk")> SKK = 15906
        <ACurrency("# ### ##0.00", "")> USD = 145
        GBP = 16036

        DKK = 16032

        HUF = 16033

        SEK = 16035

        NOK = 16037

        LTL = 16038

        LVL = 16039

        CYP = 16040

        EEK = 16041

        MTL = 16043

        IRR = 18001

        BAM = 163784

        RON = 163785

        CHF = 163786

        AUD = 163787

        BGN = 163788

        MUR = 163789

        KES = 163790

        HRK = 163791


        UAH = 163801
        RUB = 163802
    End Enum

End Namespace
