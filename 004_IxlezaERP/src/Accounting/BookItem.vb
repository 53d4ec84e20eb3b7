' Deletes one ACCOUNTING_Book row by ID and returns True, boxed as Object, whether or not a row
' matched. Any exception is logged and gives False.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors

Namespace Accounting

    Public Class BookItem

        Public Shared Function Delete(ID As Integer) As Object
            Try
                Using SQL As New SQLClient.SQLCommand
                    SQL.CommandText = "DELETE ACCOUNTING_Book WHERE ID=" & ID
                    Call SQL.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function
    End Class
End Namespace
