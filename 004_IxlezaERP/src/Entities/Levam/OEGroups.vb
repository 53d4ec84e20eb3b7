' Holds a list of OE groups, each with an OE value, a display name and an item count.
Namespace Entities.Levam
    Public Class OEGroups
        Public Property Items As New List(Of OEGroupItem)
    End Class

    Public Class OEGroupItem
        Public Property OE As String
        Public Property Name As String
        Public Property ItemsCount As Integer
        Public Property IsSelected As Boolean
        Public Sub New(oe As String, name As String, itemsCount As Integer)
            Me.OE = oe
            Me.Name = name
            Me.ItemsCount = itemsCount
            ' Each group starts unselected, and IsSelected changes only when it is set afterwards.
            Me.IsSelected = False
        End Sub
    End Class
End Namespace
