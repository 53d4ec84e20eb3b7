' Holds a product ID paired with a price, both set through the single constructor.
Namespace Entities
<Serializable>
Public Class CashbackBonus
    Public Property ProductID As Integer

    Public Property Price As Double

    Sub New(productID As Integer, price As Double)
        Me.ProductID = productID
        Me.Price = price
    End Sub
End Class
End Namespace
