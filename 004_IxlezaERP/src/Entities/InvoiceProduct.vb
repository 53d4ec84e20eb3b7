' Carries the values of one line on an invoice: identifiers, codes, descriptive text, quantity,
' and the per-piece and total prices with and without VAT. It only stores what it is given and
' computes nothing. InvoiceItem reads these properties when it exports to XML and CSV, so totals,
' discounts and per-piece prices must already agree with each other when they are passed in.
Namespace Entities
    Public Class InvoiceProduct

        Public Property ID As Integer

        Public Property TypeID As Integer
        Public Property GroupID As Integer
        Public Property ProductID As Integer

        Public Property GroupCode As String
        Public Property ProductCode As String

        Public Property Name As String
        Public Property Manufacturer As String

        ''' <summary>
        ''' Amount is a Double, so fractional quantities such as 2.5 are accepted and exported as
        ''' they are.
        ''' </summary>
        Public Property Amount As Double
        Public Property PerPieceRetailPrice As Double
        Public Property PerPieceRetailPriceWithVAT As Double
        Public Property PerPiecePrice As Double
        Public Property PerPiecePriceWithVAT As Double
        Public Property TotalPrice As Double
        Public Property TotalPriceWithVAT As Double
        Public Property Discount As Double

        Public Property TypeName As String
        Public Property DeliveryNoteNumber As String

        ''' <summary>
        ''' The shorter overload, with sixteen parameters. It takes no retail prices, so
        ''' PerPieceRetailPrice and PerPieceRetailPriceWithVAT stay at 0. Declaring these
        ''' constructors removes the implicit parameterless one, so every instance must be built
        ''' through one of the two overloads.
        ''' </summary>
        Public Sub New(id As Integer, typeID As Integer, groupID As Integer, productID As Integer, groupCode As String, productCode As String,
                       name As String, manufacturer As String, amount As Double, perPiecePrice As Double, perPiecePriceWithVAT As Double, totalPrice As Double,
                       totalPriceWithVAT As Double, discount As Double, typeName As String, deliveryNoteNumber As String)

            Me.ID = id
            Me.TypeID = typeID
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
            Me.DeliveryNoteNumber = deliveryNoteNumber
        End Sub

        ''' <summary>
        ''' The full overload, with eighteen parameters. The two retail prices come right after
        ''' amount, and the overloads differ only in parameter count. Callers that pass arguments by
        ''' position must keep the order, because swapping two neighbouring Double arguments still
        ''' compiles.
        ''' </summary>
        Public Sub New(id As Integer, typeID As Integer, groupID As Integer, productID As Integer, groupCode As String, productCode As String,
                       name As String, manufacturer As String, amount As Double, perPieceRetailPrice As Double, perPieceRetailPriceWithVAT As Double,
                       perPiecePrice As Double, perPiecePriceWithVAT As Double, totalPrice As Double, totalPriceWithVAT As Double, discount As Double,
                       typeName As String, deliveryNoteNumber As String)
            Me.ID = id
            Me.TypeID = typeID
            Me.GroupID = groupID
            Me.ProductID = productID
            Me.GroupCode = groupCode
            Me.ProductCode = productCode
            Me.Name = name
            Me.Manufacturer = manufacturer
            Me.Amount = amount
            Me.PerPieceRetailPrice = perPieceRetailPrice
            Me.PerPieceRetailPriceWithVAT = perPieceRetailPriceWithVAT
            Me.PerPiecePrice = perPiecePrice
            Me.PerPiecePriceWithVAT = perPiecePriceWithVAT
            Me.TotalPrice = totalPrice
            Me.TotalPriceWithVAT = totalPriceWithVAT
            Me.Discount = discount
            Me.TypeName = typeName
            Me.DeliveryNoteNumber = deliveryNoteNumber
        End Sub

    End Class

End Namespace
