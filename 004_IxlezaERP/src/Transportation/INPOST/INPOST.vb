' Maps an IDPoddoprava value to the BranchCode stored under that ID in the InPost branch table,
' using one scalar query.
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient

Namespace Transportation.INPOST
Public Class INPOST

    Public Shared ReadOnly Property GetBranchID(ByVal IDPoddoprava As Integer) As String

        Get
            Using DB As New SQLCommand

                Try
                    DB.CommandText = "SELECT BranchCode FROM DOPRAVA_CIS_InPost_Branches WITH (NOLOCK) WHERE ID=" & IDPoddoprava
                    Return DB.ScalarString()

                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    ' An empty string on error cannot be told apart from an empty stored code.
                    Return ""
                End Try
            End Using

        End Get

    End Property

End Class
End Namespace
