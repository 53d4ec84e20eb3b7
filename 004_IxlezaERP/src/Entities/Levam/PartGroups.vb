' Holds part groups, each gathering several OE strings under one group ID, with a name and an item
' count.
Namespace Entities.Levam
    Public Class PartGroups
        Public Property Items As New List(Of PartGroupItem)
    End Class

    Public Class PartGroupItem
        Public Property GroupID As String
        Public Property OEs As List(Of String)
        Public Property Name As String
        Public Property ItemsCount As Integer
        Public Property IsSelected As Boolean
        Public Sub New(groupID As String, oes As List(Of String), name As String, itemsCount As Integer)
            Me.GroupID = groupID
            Me.OEs = oes
            Me.Name = name
            Me.ItemsCount = itemsCount
            ' Groups start unselected, and the OEs list is kept exactly as the caller passed it,
            ' including Nothing.
            Me.IsSelected = False
        End Sub
    End Class
End Namespace
