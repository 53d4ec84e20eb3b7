Namespace Catalogs.TecDOC
Public Class GetTreeResponse

#Region "Public properties"
#End Region

#Region "Public properties"
    Public Property Nodes As List(Of TecDocTreeNode)

    ''' <summary>
    ''' Nodes IDs
    ''' </summary>
    Public ReadOnly Property NodesIDs As List(Of Integer)
        Get
            ' Rebuilt on every read. IDs are kept distinct in first-seen order, so node IDs 4, 2,
            ' 4 give [4, 2].
            Dim Lst As New List(Of Integer)
            For Each item As TecDocTreeNode In Me.Nodes
                If Lst.Contains(item.ID) = False Then
                    Lst.Add(item.ID)
                End If
            Next
            Return Lst
        End Get
    End Property

#End Region

#Region "Constructors"
    Public Sub New(Nodes As List(Of TecDocTreeNode))

        ' Stores the caller's list reference as given.
        Me.Nodes = Nodes
    End Sub
#End Region


End Class
End Namespace
