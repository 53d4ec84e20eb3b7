' Item, finishing, branch-selection, priority and final-document codes for orders.
' DocumentItemType marks members with ReceivedItem and IssuedItem attributes, so code that reads
' them can tell which item kinds apply to received or issued documents. Description attributes
' give display texts, and Browsable(False) hides placeholder values from lists.
Namespace Documents.Orders
''' <summary>
''' KorekceCeny, Bonus and Sleva carry only IssuedItem. The two obsolete members carry neither
''' attribute nor a Description, so attribute-driven lists leave them out.
''' </summary>
Public Enum DocumentItemType
    _NA = -1


    '''<summary>Zboží</summary>
    <ReceivedItem, IssuedItem>
    <System.ComponentModel.Description("Zboží")> Zbozi = 1

    '''<summary>Nezbožová položka - s kartou</summary>
    <ReceivedItem, IssuedItem>
    <System.ComponentModel.Description("Nezbožová položka - s kartou")> Sluzba = 2

    '''<summary>Majetek</summary>
    <ReceivedItem, IssuedItem>
    <System.ComponentModel.Description("Majetek")> Majetek = 3

    '''<summary>Spotřeba</summary>
    <ReceivedItem, IssuedItem>
    <System.ComponentModel.Description("Spotřeba")> Spotreba = 4

    '''<summary>Materiál</summary>
    <ReceivedItem, IssuedItem>
    <System.ComponentModel.Description("Materiál")> Material = 5

    '''<summary>Nezbožová položka - text</summary>
    <ReceivedItem, IssuedItem>
    <System.ComponentModel.Description("Nezbožová položka - text")> Ostatni = 7

    '''<summary>Cenina - pouze pro informační účely</summary>
    <ReceivedItem, IssuedItem>
    <System.ComponentModel.Description("Cenina")> Cenina = 12 'No averidge price

    '''<summary>Zálohová platba</summary>
    <ReceivedItem, IssuedItem>
    <System.ComponentModel.Description("Zálohová platba")> ZalohovaPlatba = 21 'Advance Payment

    '''<summary>Korekce - pouze při hromadné fakturaci</summary>
    <ReceivedItem, IssuedItem>
    <System.ComponentModel.Description("Korekce")> Korekce = 999

    '''<summary>Korekce ceny (vydané doklady)</summary>
    <IssuedItem>
    <System.ComponentModel.Description("Korekce ceny (vydané doklady)")> KorekceCeny = 500

    '''<summary>Bonus (pouze při hromadné fakturaci vydané doklady)</summary>
    <IssuedItem>
    <System.ComponentModel.Description("Bonus")> Bonus = 600

    '''<summary>Sleva (samostatně)</summary>
    <IssuedItem>
    <System.ComponentModel.Description("Sleva (samostatně)")> Sleva = 15

    ''' <summary>
    ''' Kept so the integers 10 and 9 still map to named members when cast; using them by name is
    ''' flagged as obsolete.
    ''' </summary>
    <Obsolete> ASTZaloha_Prijem = 10
    <Obsolete> ASTZaloha_Vydej = 9
End Enum
''' <summary>
''' The numerals in the Descriptions give a display order of 1 to 7, while the values run 0, 1, 5,
''' 6, 10, 11, 12; _DefaultFinish is the zero value yet is hidden from browsing.
''' </summary>
Public Enum FnisherItemType
    <System.ComponentModel.Browsable(False)> _NA = -1
    '''<summary>Fakturace</summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Description("1. Fakturace")> _DefaultFinish = 0

    '''<summary>Zrušení BackOrder</summary>
    <System.ComponentModel.Description("2. Zrušení BackOrder")> CancelBackOrders = 1

    '''<summary>Souhrnná fakturace</summary>
    <System.ComponentModel.Description("3. Souhrnná fakturace")> AggregateFinish = 5

    '''<summary>Vystavení dobropisů</summary>
    <System.ComponentModel.Description("4. Vystavení dobropisů")> CreditNotesFinish = 6

    '''<summary>Refakturace celého skladu</summary>
    <System.ComponentModel.Description("5. Refakturace celého skladu")> DeliveryAllStockItems = 10

    '''<summary>Vytvoření převodů</summary>
    <System.ComponentModel.Description("6. Vytvoření převodů")> TransferFinish = 11


    '''<summary>Příjem převodů</summary>
    <System.ComponentModel.Description("7. Příjem převodů")> TransferReceiving = 12
End Enum
''' <summary>
''' ByDocument is 0, so an unassigned field of this type selects it.
''' </summary>
Public Enum FinisherBranchSelectOptions
    <System.ComponentModel.Browsable(False)> _NA = -1
    <System.ComponentModel.Description("Podle střediska dokladu")> ByDocument = 0
    <System.ComponentModel.Description("Podle střediska zákazníka")> ByCustomer = 1

End Enum
''' <summary>
''' Low, Base and High are -1, 0 and +1, so priorities compare numerically and an unassigned value
''' is Base.
''' </summary>
Public Enum OrderTypePriority
    Low = -1
    Base = 0
    High = +1
End Enum

''' <summary>
''' _default = 0 is what an unassigned field holds, and it is kept apart from _NA = -1.
''' </summary>
Public Enum OrderFinalDocumentType
    _NA = -1
    _default = 0
    InvoiceWireTransfer = 1
    InvoiceCashPayment = 2
    InvoiceSimple = 5
    DeliveryNote = 10
End Enum
End Namespace
