Namespace Catalogs.TecDOC
''' <summary>
''' A flat node record that points to its parent only by IDParent.
''' </summary>
Public Class TecDocTreeNode

#Region "Public properties"
    Public Property ID As Integer = -1

    ''' <summary>
    ''' -1 stands for no parent, matching CustomTreeNode.IDParent for a root.
    ''' </summary>
    Public Property IDParent As Integer = -1
    Public Property Name As String = ""
#End Region

#Region "Constructors"
    Public Sub New(ID As Integer, IDParent As Integer, Name As String)
        Me.ID = ID
        Me.IDParent = IDParent
        Me.Name = Name
    End Sub
#End Region


End Class
End Namespace
