' Wraps the state item list, which starts empty rather than Nothing.
Namespace Entities
    Public Class States
        Public Property Items As New List(Of StateItem)
    End Class
End Namespace
