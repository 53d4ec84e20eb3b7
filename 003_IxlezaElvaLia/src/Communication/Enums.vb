' Defines the result codes of an SMS gateway send and the features that can originate an outgoing
' message, with each member labelled by a Czech DescriptionAttribute. Both enums reserve _NA = -1
' for an unknown state.
Namespace Communication

    ''' <summary>
    ''' Success is 1, and the failures 2 to 4 distinguish API errors, system errors and gateway
    ''' initialisation errors.
    ''' </summary>
    Public Enum SMSGateResponseCode
        <System.ComponentModel.Description("<neznámý stav>")> _NA = -1
        <System.ComponentModel.Description("Odesláno úspěšně")> Success = 1
        <System.ComponentModel.Description("API chyba při odeslání zprávy")> APIErr = 2
        <System.ComponentModel.Description("Systémová chyba při odeslání zprávy")> SysErr = 3
        <System.ComponentModel.Description("Chyba inicializace SMS brány")> InitErr = 4
    End Enum

    Public Enum MessageSource
        <System.ComponentModel.Description("<neznámý stav>")> _NA = -1
        ''' <summary>
        ''' Test is fixed at 0, and each member after it takes the previous value plus one, so
        ''' Licenses is 1 and EshopSendOrder is 23.
        ''' </summary>
        <System.ComponentModel.Description("Testovací")> Test = 0
        <System.ComponentModel.Description("Licence")> Licenses
        <System.ComponentModel.Description("Exportování gridu")> GridExport
        <System.ComponentModel.Description("Exportování TecDoc gridu")> TecDocGridExport
        <System.ComponentModel.Description("Karta partnera")> PartnerCard
        <System.ComponentModel.Description("Newsletter z adresáře")> PartnerListNewsletter
        <System.ComponentModel.Description("Seznam kontaktů")> ContactList
        <System.ComponentModel.Description("Chyba při objednávce přes EDI")> EDISendingOrderError
        <System.ComponentModel.Description("Cenové akce")> Promotions
        <System.ComponentModel.Description("Naplánovaná úloha")> TaskScheduller
        <System.ComponentModel.Description("Naplánovaná kontrola DIČ")> TaskSchedullerVATChecker
        <System.ComponentModel.Description("Naplánované odeslání objednávek")> TaskSchedullerOrderAutomater
        <System.ComponentModel.Description("Hlášení o chybě")> ErrorReport
        <System.ComponentModel.Description("Report z klientské zóny")> ProjectReport
        <System.ComponentModel.Description("Import v catalogových kartách")> CatalogCardImport
        <System.ComponentModel.Description("Tiskový report")> PrintReport
        ''' <summary>
        ''' Values follow position, so inserting a member above this line would shift
        ''' TaskSchedullerSendingPackingList (16) and every later code, changing the meaning of any
        ''' number already saved or exchanged.
        ''' </summary>
        <System.ComponentModel.Description("Naplánované odeslání nákl. listů")> TaskSchedullerSendingPackingList
        <System.ComponentModel.Description("Export hovorů")> CallRecordExport
        <System.ComponentModel.Description("Info o nové objednávce")> NewOrderInfo
        <System.ComponentModel.Description("Automatická realizace")> AutoFinisher
        <System.ComponentModel.Description("Export nákladových listů")> PackingLabelExport
        <System.ComponentModel.Description("Automatická sběrná fakturace")> AutoFinisherAggregated
        <System.ComponentModel.Description("Automatická expedice")> AutoRelease
        ''' <summary>
        ''' New message sources belong after this last member so that the existing values stay
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.Description("Odeslání objednávky na eshopu")> EshopSendOrder

    End Enum

End Namespace
