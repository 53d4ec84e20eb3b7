' Reads and deletes commission rows stored in DOKLADY_Polozky_Commissions, logging and absorbing
' database errors instead of throwing them.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors

Namespace Commissions
Public Class DocumentCommission
    Inherits UIBase(Of IDocumentCommission)

    ''' <summary>
    ''' Returns one CommissionItem per row whose IDLicenceItem equals ID, each tagged
    ''' CommissionSource.Licence. After an error, the rows read so far are returned, possibly none.
    ''' </summary>
    Public Shared ReadOnly Property DocumentItemCommissions(ID As Integer) As List(Of CommissionItem)
        Get
            Dim Results As New List(Of CommissionItem)
            Try
                Using Cmd As New SQLClient.SQLCommand
                    Cmd.CommandText = "SELECT * FROM DOKLADY_Polozky_Commissions WHERE IDLicenceItem=" & ID
                    Dim R As Microsoft.Data.SqlClient.SqlDataReader = Cmd.ExecuteReader
                    While R.Read
                        Results.Add(New CommissionItem(CommissionSource.Licence, R("IDBeneficiaryType"), R("IDBeneficiary"), R("ValuePercent"), R("Guaranteed"), R("CommissionPriceSource")))
                    End While
                    R.Close()
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try

            Return Results
        End Get
    End Property

    ''' <summary>
    ''' Returns True once the DELETE runs without error, even when no row had that ID; it returns
    ''' False only after a logged exception.
    ''' </summary>
    Public Shared Function Delete(ID As Integer) As Boolean
        Try
            Using Cmd As New SQLClient.SQLCommand
                Cmd.CommandText = ("DELETE DOKLADY_Polozky_Commissions WHERE ID=" & ID)
                Cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            Return False
        End Try
        Return True
    End Function
End Class
End Namespace
