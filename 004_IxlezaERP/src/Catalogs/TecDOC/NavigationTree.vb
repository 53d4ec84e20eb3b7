' Reads and writes the IDViewType of one TECDOC_Tree_Custom node as a CustomTreeNodeType, through
' a shared property indexed by node ID. Both the getter and the setter log database errors and
' swallow them.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Catalogs.TecDOC

Namespace Catalogs.TecDOC
#Region "NavigationTree"
Public Class NavigationTree

#Region "PROPERTIES"

#Region "NAVIGATION TREE NODE TYPE"
    Public Shared Property TreeNodeType(ByVal ID As Integer) As CustomTreeNodeType
        Get
            Try
                ' A NULL IDViewType reads as 0 before the cast, and a failed read returns
                ' CustomTreeNodeType.Default.
                Using _SQLC As New SQLClient.SQLCommand("SELECT isnull(IDViewType,0) FROM TECDOC_Tree_Custom  WHERE ID=" & ID)
                    _SQLC.CommandText = "SELECT isnull(IDViewType,0) FROM TECDOC_Tree_Custom  WHERE ID=" & ID
                    Return CType(_SQLC.ScalarString.Trim.ToInt32, CustomTreeNodeType)
                End Using
            Catch ex As Exception
                Call Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return CustomTreeNodeType.Default
            End Try
        End Get
        Set(ByVal value As CustomTreeNodeType)
            Try
                ' The update reports nothing back: an unknown ID changes no row, and an error is
                ' only logged.
                Using _SQLC As New SQLClient.SQLCommand("UPDATE TECDOC_Tree_Custom SET IDViewType=" & CInt(value) & " WHERE ID=" & ID)
                    _SQLC.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Call Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Set
    End Property

#End Region

#End Region

End Class
#End Region

End Namespace
