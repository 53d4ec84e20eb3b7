Imports System.ComponentModel

Namespace Culture.ExRates

    ''' <summary>
    ''' No member has value 0, so the default value selects neither day.
    ''' </summary>
    Public Enum ExchangeRatePeriodSelection
        <Description("První den nastaveného období")> FirstDayCurrentPeriod = 1
        <Description("Poslední den předchozího období")> LastDayPreviousPeriod = 2
    End Enum

    ''' <summary>
    ''' Určuje účel, pro který se použije kurz.
    ''' </summary>
    Public Enum ExRatePurposes
        ''' <summary>
        ''' Values are grouped with gaps: buying 1 to 2, selling invoices 10 to 11, pricing 100 and
        ''' 120, then 500 to 900. 0 is unnamed, so the default is not _base.
        ''' </summary>
        <Description("(výchozí nastavení)")> _base = -1
        <Description("Nákupní faktura")> BuyInvoice = 1
        <Description("Kalkulace nákupní ceny")> BuyPriceCalculation = 2

        <Description("Prodejní faktura")> SellInvoice = 10
        <Description("Prodejní faktura (DPH)")> SellInvoiceVAT = 11

        <Description("Prodejní cena")> SellPriceCalculation = 100
        <Description("Konkurenční cena")> ConcurencyPriceCalculation = 120

        <Description("Platba")> Payment = 500

        <Description("Smlouva")> Agreement = 600
        <Description("Interní doklad")> InternalDocument = 700
        <Description("Ostatní doklady")> OtherDocuments = 800
        <Description("Provize")> Commissions = 900
        Business = SellPriceCalculation

        ' Names the documents use for the purposes above.
        Invoices = SellInvoice
        Invoicing = SellInvoice
        DocumentItemSale = SellPriceCalculation
        DeliveryNoteIssued = OtherDocuments
        AveragePortSeasonalityDatabase = BuyPriceCalculation

        BuyDocs = BuyInvoice
        InvoiceFromTo = SellInvoice
    End Enum

    ''' <summary>
    ''' CNB is 1 and the rest follow implicitly as 2 to 5; inserting a member shifts every later
    ''' bank.
    ''' </summary>
    Public Enum ExchangeRateSources
        <Description("Česká národní banka (Česká Republika)")> CNB = 1
        <Description("Slovenská národní banka (Slovensko)")> NBS
        <Description("Polská národní banka (Polsko)")> NBP
        <Description("PEKAO banka (Polsko)")> PEKAO
        <Description("MNB banka (Maďarsko)")> MNB
    End Enum

End Namespace
