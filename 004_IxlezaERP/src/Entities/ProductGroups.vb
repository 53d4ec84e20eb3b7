' Wraps a list of ProductGroupItem entries; the constructor starts it empty, so items can be added
' right after construction.
Namespace Entities
Public Class ProductGroups

    Public Property Items As List(Of ProductGroupItem)

    Public Sub New()

        Me.Items = New List(Of ProductGroupItem)
    End Sub
End Class
End Namespace
