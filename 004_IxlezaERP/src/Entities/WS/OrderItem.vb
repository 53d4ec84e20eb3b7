' Web-service data contract for one order header with its product lines. The converting
' constructor reads an Ixleza.ERP.Entities.OrderItem and builds a WS OrderProduct for each of its
' products. The Orders constructor calls this one for every order, so a whole order list is
' converted in one pass. Type uses the Orders.Types enum defined in this namespace.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="OrderItem")>
  Public Class OrderItem

#Region " Properties "

    <DataMember()>
    Public Property ID As Integer
    <DataMember()>
    Public Property Number As String
    <DataMember()>
    Public Property IssueDate As DateTime
    ''' <summary>
    ''' Values are Orders.Types members, whose numbers are not consecutive.
    ''' </summary>
    <DataMember()>
    Public Property Type As Orders.Types
    <DataMember()>
    Public Property Recipient As String
    <DataMember()>
    Public Property RecipientEmail As String
    <DataMember()>
    Public Property Transport As String
    <DataMember()>
    Public Property SubordinatedTransport As String
    <DataMember()>
    Public Property Price As Double
    <DataMember()>
    Public Property PriceWithVAT As Double
    <DataMember()>
    Public Property CurrencyCode As String
    ''' <summary>
    ''' Format mask sent along with CurrencyCode for displaying Price and PriceWithVAT; nothing in
    ''' this class applies it.
    ''' </summary>
    <DataMember()>
    Public Property CurrencyFormatMask As String
    <DataMember()>
    Public Property Notes As String
    <DataMember()>
    Public Property DistributedPartnerInfo As String

    <DataMember()>
    Public Property Products As List(Of OrderProduct)

#End Region

#Region " Constructors "

    Public Sub New()
      MyBase.New()

      ' Starts empty rather than Nothing so callers can add lines right away; the field-by-field
      ' constructor does the same.
      Products = New List(Of OrderProduct)
    End Sub

    Public Sub New(id As Integer, number As String, issueDate As Date, type As Orders.Types, recipient As String, recipientEmail As String, transport As String, subordinatedTransport As String, price As Double, priceWithVAT As Double, currencyCode As String, currencyFormatMask As String, notes As String, distributedPartnerInfo As String)
      MyBase.New()

      Products = New List(Of OrderProduct)
      Me.ID = id
      Me.Number = number
      Me.IssueDate = issueDate
      Me.Type = type
      Me.Recipient = recipient
      Me.RecipientEmail = recipientEmail
      Me.Transport = transport
      Me.SubordinatedTransport = subordinatedTransport
      Me.Price = price
      Me.PriceWithVAT = priceWithVAT
      Me.CurrencyCode = currencyCode
      Me.CurrencyFormatMask = currencyFormatMask
      Me.Notes = notes
      Me.DistributedPartnerInfo = distributedPartnerInfo
    End Sub

    ''' <summary>
    ''' The source and its Products list must not be Nothing; a Nothing source throws on the first
    ''' member access, and a Nothing list throws at Select.
    ''' </summary>
    Public Sub New(orderItem As Ixleza.ERP.Entities.OrderItem)
      MyBase.New()

      Products = New List(Of OrderProduct)
      ID = orderItem.ID
      Number = orderItem.Number
      IssueDate = orderItem.IssueDate
      Type = orderItem.Type
      Recipient = orderItem.Recipient
      RecipientEmail = orderItem.RecipientEmail
      Transport = orderItem.Transport
      SubordinatedTransport = orderItem.SubordinatedTransport
      Price = orderItem.Price
      PriceWithVAT = orderItem.PriceWithVAT
      CurrencyCode = orderItem.CurrencyCode
      CurrencyFormatMask = orderItem.CurrencyFormatMask
      Notes = orderItem.Notes

      ' Replaces the empty list assigned above with one new OrderProduct per source product,
      ' keeping the source order.
      Products = orderItem.Products.Select(Function(x) New OrderProduct(x)).ToList()

    End Sub

#End Region

  End Class

End Namespace
