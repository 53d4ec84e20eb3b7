' Web-service data contract for one product line of an order: identifiers and codes, amount,
' per-piece and total prices with and without VAT, VAT rate, discount and a fulfilment state. It
' is filled field by field or copied from an Ixleza.ERP.Entities.OrderProduct, which OrderItem
' does for each line of an order.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="OrderProduct")>
  Public Class OrderProduct

#Region " Properties "

    <DataMember()>
    Public Property ID As Integer
    <DataMember()>
    Public Property GroupID As Integer
    <DataMember()>
    Public Property ProductID As Integer
    <DataMember()>
    Public Property GroupCode As String
    <DataMember()>
    Public Property ProductCode As String
    <DataMember()>
    Public Property Name As String
    <DataMember()>
    Public Property Manufacturer As String
    ''' <summary>
    ''' Amount is a Double, so fractional quantities are carried as they are.
    ''' </summary>
    <DataMember()>
    Public Property Amount As Double
    <DataMember()>
    Public Property PricePerPiece As Double
    ''' <summary>
    ''' Price, PriceWithVAT, VATRate and Discount are stored as given; none of them is computed from
    ''' another here.
    ''' </summary>
    <DataMember()>
    Public Property Price As Double
    <DataMember()>
    Public Property PriceWithVAT As Double
    <DataMember()>
    Public Property VATRate As Double
    <DataMember()>
    Public Property Discount As Double
    <DataMember()>
    Public Property State As States

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every property at its type default, which puts State at Completed (0).
    ''' </summary>
    Public Sub New()
      MyBase.New()

    End Sub

    Public Sub New(id As Integer, groupID As Integer, productID As Integer, groupCode As String, productCode As String, name As String, manufacturer As String, amount As Double, pricePerPiece As Double, price As Double, priceWithVAT As Double, vatRate As Double, discount As Double, state As States)
      MyBase.New()

      Me.ID = id
      Me.GroupID = groupID
      Me.ProductID = productID
      Me.GroupCode = groupCode
      Me.ProductCode = productCode
      Me.Name = name
      Me.Manufacturer = manufacturer
      Me.Amount = amount
      Me.PricePerPiece = pricePerPiece
      Me.Price = price
      Me.PriceWithVAT = priceWithVAT
      Me.VATRate = vatRate
      Me.Discount = discount
      Me.State = state

    End Sub

    ''' <summary>
    ''' The source must not be Nothing; unlike the Language conversion, there is no guard here.
    ''' </summary>
    Public Sub New(orderProduct As Ixleza.ERP.Entities.OrderProduct)
      MyBase.New()

      ID = orderProduct.ID
      GroupID = orderProduct.GroupID
      ProductID = orderProduct.ProductID
      GroupCode = orderProduct.GroupCode
      ProductCode = orderProduct.ProductCode
      Name = orderProduct.Name
      Manufacturer = orderProduct.Manufacturer
      Amount = orderProduct.Amount
      PricePerPiece = orderProduct.PricePerPiece
      Price = orderProduct.Price
      PriceWithVAT = orderProduct.PriceWithVAT
      VATRate = orderProduct.VATRate
      Discount = orderProduct.Discount
      State = orderProduct.State
    End Sub

#End Region

#Region " Enums "

    ''' <summary>
    ''' Completed is 0, so a line whose State was never set reads as Completed.
    ''' </summary>
    Public Enum States
      Completed = 0
      PartiallyCompleted = 1
      Unaccomplished = 2
    End Enum

#End Region

  End Class

End Namespace
