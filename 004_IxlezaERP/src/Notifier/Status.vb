Imports System.ComponentModel

Namespace Notifier
''' <summary>
''' Typy stavů, které představují události kdy mohou být odesílána notifikace
''' </summary>
Public Enum NotificationEvents
    ''' <summary>
    ''' Each event carries a Description for display and a Status attribute naming the
    ''' NotifiedDocument it belongs to. Order events sit below 1000, grouped by tens, and document
    ''' events start at 1000.
    ''' </summary>
    _na = -1

    ''' <summary>
    ''' Order_Received is 0, so an unset NotificationEvents value reads as Order_Received, not _na.
    ''' </summary>
    <Description("Objednávka přijata"), Status(NotifiedDocument.CustomerOrder)>
    Order_Received = 0

    <Description("Objednávka čeká na úhradu"), Status(NotifiedDocument.CustomerOrder)>
    Order_PaymentPending = 10

    <Description("Objednávka uhrazena"), Status(NotifiedDocument.CustomerOrder)>
    Order_PaymentReceived = 11

    <Description("Objednávka se vyskladňuje"), Status(NotifiedDocument.CustomerOrder)>
    Order_Released_Warehouse = 20

    <Description("Objednávka je vyskladněna"), Status(NotifiedDocument.CustomerOrder)>
    Order_DeliveryNoteCreated = 21

    <Description("Vystaven doklad k objednávce"), Status(NotifiedDocument.CustomerOrder)>
    Order_InvoiceCreated = 30

    <Description("Objednávka připravena k předání dopravci"), Status(NotifiedDocument.CustomerOrder)>
    Order_Released_ReadyForTransport = 40

    <Description("Objednávka předána dopravci"), Status(NotifiedDocument.CustomerOrder)>
    Order_Released_MovedToTransport = 41

    <Description("Objednávka připravena k vyzvednutí"), Status(NotifiedDocument.CustomerOrder)>
    Order_Released_PreparedForPersonalPicUp = 50

    ''' <summary>
    ''' From here on, Status is IssuedInvoice instead of CustomerOrder.
    ''' </summary>
    <Description("Doklad vystaven"), Status(NotifiedDocument.IssuedInvoice)>
    Document_Issued = 1000

    <Description("Přijata úhrada dokladu"), Status(NotifiedDocument.IssuedInvoice)>
    Document_PaymentReceived = 1010

    <Description("Doklad uhrazen"), Status(NotifiedDocument.IssuedInvoice)>
    Document_PaymentFinished = 1020

End Enum

''' <summary>
''' Výsledek notifikace
''' </summary>
Public Enum NotificationResults
    ''' <summary>
    ''' NotNotified is 0, the default, so an unset result reads as a deliberate no rather than _na
    ''' or Skipped.
    ''' </summary>
    <Description("(není informace)")>
    _na = -1

    ''' <summary>
    ''' uživatel se rozhodl že pro danou událost nemá být odeslána notifikace uživatel
    ''' </summary>
    <Description("Ne-notifikováno")>
    NotNotified = 0

    ''' <summary>
    ''' notifikace podle uživatele odeslána
    ''' </summary>
    <Description("Notifikováno")>
    Notified = 1

    ''' <summary>
    ''' uživatel se pro danou událost nerozhodl
    ''' </summary>
    <Description("Vynecháno")>
    Skipped = 2
    Superseded = Skipped
End Enum

''' <summary>
''' Kanály které lze použít pro notifikace
''' </summary>
Public Enum NotificationChannels
    ''' <summary>
    ''' No member is 0, so an unset channel is neither a real channel nor _notset (-1).
    ''' </summary>
    <Description("(není)")>
    _notset = -1

    ''' <summary>
    ''' Email
    ''' </summary>
    <Description("Email")>
    Email = 1

    ''' <summary>
    ''' SMS (textová zpráva)
    ''' </summary>
    <Description("Textová zpráva (SMS)")>
    SMS = 2

    ''' <summary>
    ''' Viber
    ''' </summary>
    <Description("Viber")>
    Viber = 3

    ''' <summary>
    ''' WhatsApp
    ''' </summary>
    <Description("WhatsApp")>
    WhatsApp = 4

    ''' <summary>
    ''' Interní kanál fungující v rámci platformy
    ''' </summary>
    <Description("Interní (Ixleza)")>
    Internal = 100

End Enum

End Namespace
