' Fetches the PPL branch identifier for a branch row ID with one scalar query on
' DOPRAVA_CIS_PPL_Branches, and returns an empty string after logging any failure.
#Region "Imports"

Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient
Imports System.Reflection

#End Region

Namespace Transportation.PPL

    Public Class PPL


#Region "Properties"

        Public Shared ReadOnly Property GetBranchID(IDPoddoprava As Integer) As String
            Get

                ' returns the string branchID

                Using cmd As New SQLCommand
                    Try

                        ' The Integer ID is concatenated straight into the SQL text, so ID 42
                        ' yields WHERE ID=42.
                        cmd.CommandText = "SELECT BranchID FROM DOPRAVA_CIS_PPL_Branches WITH (NOLOCK) WHERE ID=" & IDPoddoprava

                        Return cmd.ScalarString

                    Catch ex As Exception
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return ""

                    End Try

                End Using

            End Get
        End Property

#End Region

    End Class

End Namespace
