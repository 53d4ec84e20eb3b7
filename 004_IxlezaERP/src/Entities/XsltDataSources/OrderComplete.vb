' Holds a flat snapshot of a finished order and can turn itself into XML text: billing and
' delivery addresses, transport, payment, totals and the moment the order was made. OrderComplete
' holds a list of OrderCompleteProductItem, and each item holds a list of
' OrderCompleteProductSurchargeItem, so Serialize writes one nested document covering the order,
' its lines and their surcharges. Dates and times are carried as separate integer parts rather
' than DateTime values, so each part appears as its own element.
Imports System.Collections.Generic
Imports System.IO
Imports System.Xml.Serialization

Namespace Entities.XsltDataSources
Public Class OrderComplete
    Public Property OrderNumber As String
    Public Property Salutation As String
    Public Property BillingCompanyName As String
    Public Property BillingFirstName As String
    Public Property BillingLastName As String
    Public Property BillingStreet As String
    Public Property BillingCity As String
    Public Property BillingZipCode As String
    Public Property BillingState As String
    Public Property IsCompany As Boolean
    Public Property BillingCompanyID As String
    Public Property BillingCompanyVATNumber As String
    Public Property BillingCompanyForeignVATNumber As String
    Public Property IsDeliveryAddressDifferent As Boolean
    Public Property DeliveryCompanyName As String
    Public Property DeliveryName As String
    Public Property DeliveryStreet As String
    Public Property DeliveryCity As String
    Public Property DeliveryZipCode As String
    Public Property DeliveryState As String
    Public Property PhoneNumber As String
    Public Property Email As String
    Public Property TransportMethod As String
    Public Property IsZasilkovna As Boolean
    Public Property TransportZasilkovna As String
    Public Property Notes As String
    Public Property OrderProductsNotOnStock As Boolean
    Public Property FinalDocumentTypeName As String
    Public Property OrderTypeName As String
    Public Property PaymentTypeName As String
    Public Property IWantToRegister As Boolean
    Public Property CustomOrderNumber As String
    Public Property IsHeurekaOverenoConfirmed As Boolean
    Public Property CurrencyCode As String
    Public Property TotalPurchasePrice As Double
    Public Property TotalPurchasePriceWithVAT As Double
    ''' <summary>
    ''' The class does not derive these parts itself; a caller sets each one, and nothing checks
    ''' that together they form a valid date or time.
    ''' </summary>
    Public Property CurrentDayOfWeek As Integer
    Public Property CurrentDay As Integer
    Public Property CurrentMonth As Integer
    Public Property CurrentYear As Integer
    Public Property CurrentHour As Integer
    Public Property CurrentMinute As Integer
    Public Property IsEmailSendedToCustomer As Boolean
    Public Property PaymentGatewayReopenLink As String
    public Property IsWaitingToBePaidByGateway as Boolean

    ''' <summary>
    ''' Created empty with the object, so Serialize emits an empty Items element when no lines were
    ''' added; it is omitted only if a caller assigns Nothing.
    ''' </summary>
    Public Property Items As New List(Of OrderCompleteProductItem)

    ''' <summary>
    ''' Builds an XmlSerializer for the runtime type of this instance and writes the whole object
    ''' graph, including nested items and surcharges, into a StringWriter. Because the writer is
    ''' string-backed, the XML declaration reports utf-16 encoding.
    ''' </summary>
    Public Function Serialize() As String
        Dim serializer As New XmlSerializer(Me.[GetType]())
        Using sw As New StringWriter()
            serializer.Serialize(sw, Me)
            Return sw.ToString()
        End Using
    End Function


End Class

Public Class OrderCompleteProductItem
    Public Property GroupCode As String
    Public Property Manufacturer As String
    Public Property Name As String
    Public Property Amount As Double
    Public Property AmountToDeliver As Double
    Public Property AmountToOrder As Double
    Public Property DiscountInPercent As Double
    Public Property PurchasePricePerPiece As Double
    Public Property PurchasePricePerPieceWithVAT As Double
    Public Property TotalPurchase As Double
    Public Property TotalPurchaseWithVAT As Double
    Public Property RetailPricePerPiece As Double
    Public Property RetailPricePerPieceWithVAT As Double
    Public Property TotalRetail As Double
    Public Property TotalRetailWithVAT As Double
    Public Property ReturnInformations As String
    ''' <summary>
    ''' The moment this line was added, split into integer parts in the same way as the order's
    ''' current-time fields and equally unchecked.
    ''' </summary>
    Public Property AddedDay As Integer
    Public Property AddedMonth As Integer
    Public Property AddedYear As Integer
    Public Property AddedHour As Integer
    Public Property AddedMinute As Integer
    ''' <summary>
    ''' Starts empty for each item, so an item without surcharges still serializes with an empty
    ''' Surcharges element.
    ''' </summary>
    Public Property Surcharges As New List(Of OrderCompleteProductSurchargeItem)
End Class

Public Class OrderCompleteProductSurchargeItem
    Public Property GroupCode As String
    Public Property Name As String
    Public Property Amount As Double
    Public Property PurchasePricePerPiece As Double
    Public Property PurchasePricePerPieceWithVAT As Double
End Class
End Namespace
