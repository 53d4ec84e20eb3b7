' One product line of a delivery note as a plain data object: group and product IDs and codes,
' quantity, per-piece and total prices with and without VAT, discount, and the linked invoice's
' number and issue date.
Imports System.Text.Json.Serialization

Namespace Entities

  Public Class DeliveryNoteProduct

#Region "Properties"

    Public Property ID As Integer

    Public Property TypeID As Integer
    Public Property DeliveryNoteID As Integer
    Public Property InvoiceID As Integer
    Public Property GroupID As Integer
    Public Property ProductID As Integer
    Public Property GroupCode As String
    Public Property ProductCode As String
    Public Property Name As String
    Public Property Manufacturer As String
    Public Property Amount As Double
    Public Property PerPiecePrice As Double
    Public Property PerPiecePriceWithVAT As Double
    Public Property TotalPrice As Double
    Public Property TotalPriceWithVAT As Double
    Public Property Discount As Double
    Public Property TypeName As String
    Public Property InvoiceNumber As String
    Public Property IssueDate As DateTime

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Copies each argument into the property of the same name and derives nothing, so totals, VAT
    ''' prices and discount must already be consistent when passed; many parameters share Integer,
    ''' Double or String, so swapping two compiles silently.
    ''' </summary>
    Public Sub New( _
      id As Integer, _
      typeID As Integer, _
      deliveryNoteID As Integer, _
      invoiceID As Integer, _
      groupID As Integer, _
      productID As Integer, _
      groupCode As String, _
      productCode As String, _
      name As String, _
      manufacturer As String, _
      amount As Double, _
      perPiecePrice As Double, _
      perPiecePriceWithVAT As Double, _
      totalPrice As Double, _
      totalPriceWithVAT As Double, _
      discount As Double, _
      typeName As String, _
      invoiceNumber As String, _
      issueDate As DateTime)

      ' Me is required because VB names are case-insensitive, so a bare id would mean the
      ' parameter, not the property.
      Me.ID = id

      Me.TypeID = typeID

      Me.DeliveryNoteID = deliveryNoteID

      Me.InvoiceID = invoiceID

      Me.GroupID = groupID
      Me.ProductID = productID
      Me.GroupCode = groupCode
      Me.ProductCode = productCode

      Me.Name = name
      Me.Manufacturer = manufacturer
      Me.Amount = amount
      Me.PerPiecePrice = perPiecePrice
      Me.PerPiecePriceWithVAT = perPiecePriceWithVAT
      Me.TotalPrice = totalPrice
      Me.TotalPriceWithVAT = totalPriceWithVAT
      Me.Discount = discount

      Me.TypeName = typeName

      Me.InvoiceNumber = invoiceNumber

      Me.IssueDate = issueDate

    End Sub

#End Region

  End Class

End Namespace
