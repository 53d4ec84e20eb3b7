' Holds a product ID and an amount, both set by the constructor and freely changeable afterwards.
Namespace Entities
Public Class BasketContentItemSuppliers
#Region "Basic"
    Public Property ProductID() As Integer
    Public Property Amount() As Double
#End Region
#Region "Constructors"
    Public Sub New(productID As Integer, amount As Double)
        Me.ProductID = productID
        Me.Amount = amount
    End Sub
#End Region
End Class
End Namespace
