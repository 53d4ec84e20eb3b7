' Describes one document waiting for transport, such as a delivery note or an order, with its
' number, date, outstanding amount with its currency, and the target recipient. IsSelected marks
' whether the document is picked.
Imports Ixleza.ElvaLia.Logistics


Namespace Logistics.RoutePlanner
Public Class RequiredItem
    Public Overloads Property ID As Integer = -1                        'DocOut nebo Order
    Public Overloads Property Name As String = ""                       'DocOut -> DocNr, Order -> Nr
    Public Property TransportServiceID As Integer = -1
    ''' <summary>
    ''' Each item starts with its own empty Recipient with ID -1 until a real recipient is assigned.
    ''' </summary>
    Public Overloads Property Recipient As New Recipient()
    Public Overloads Property [Date] As Date = Date.MinValue
    Public Overloads Property Price As Decimal = 0                      'Cena zbyvajici k zaplaceni
    Public Overloads Property CurrencyID As Integer = -1
    Public Overloads Property CurrencyName As String = ""
    Public Overloads Property DocType As DocType
    Public Overloads Property DocTypeText As String = ""
    Public Overloads Property IsSelected As Boolean = False
End Class
End Namespace
