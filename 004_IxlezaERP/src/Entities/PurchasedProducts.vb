' Holds a list of PurchasedProductItem entries, which the constructor creates empty so items can
' be added straight away.
Namespace Entities
Public Class PurchasedProducts

    Public Property Items As List(Of PurchasedProductItem)

    Public Sub New()

        Me.Items = New List(Of PurchasedProductItem)
    End Sub
End Class
End Namespace
