' Pairs an integer ID with a Double amount, both set only through the constructor.
Namespace Entities
<Serializable>
Public Class ProductAmount
    Public Property ID As Integer

    Public Property Amount As Double

    Sub New(id As Integer, amount As Double)
        Me.ID = id
        Me.Amount = amount
    End Sub
End Class
End Namespace
