' Collects SubordinatedDiscountItem entries in a list that the constructor creates empty, so items
' can be added at once.
Namespace Entities
Public Class SubordinatedDiscounts

    Public Property Items As List(Of SubordinatedDiscountItem)

    Public Sub New()

        Me.Items = New List(Of SubordinatedDiscountItem)
    End Sub
End Class
End Namespace
