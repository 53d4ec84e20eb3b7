' Reads, summarizes and deletes commission data attached to licence items. LicenceItemCommissions
' lists the commissions of one licence item, LicenceOverview totals the currently invoiced value
' and the resolved commissions of a whole licence, and Delete removes a single commission row.
' Database errors are logged and turned into empty results or False.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors

Namespace Commissions
''' <summary>
''' Empty class that only serves as the type argument of UIBase for LicenceCommission.
''' </summary>
Public Class ILicenceCommission
End Class
Public Class LicenceCommission
    Inherits UIBase(Of ILicenceCommission)

    ''' <summary>
    ''' The subquery takes CommissionPriceSource from the licence item whose ID equals ID and
    ''' repeats it on every commission row, so each CommissionItem carries that item's price source.
    ''' After an error, the rows read so far are returned.
    ''' </summary>
    Public Shared ReadOnly Property LicenceItemCommissions(ID As Integer) As List(Of CommissionItem)
        Get
            Dim Results As New List(Of CommissionItem)

            Try
                Using Cmd As New SQLClient.SQLCommand
                    Cmd.CommandText = ("SELECT" _
                                       & "         *,                (SELECT CommissionPriceSource FROM GLOBAL_Tasks_Licences WHERE ID=" & ID & ") as CommissionPriceSource" _
                                       & " FROM" _
                                       & "           GLOBAL_Tasks_Licences_Commisions" _
                                       & " WHERE" _
                                       & "          IDLicenceItem=" & ID)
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
    ''' Computes three sums in one batch. Total adds Cena_Celkem_PoSleve_Cizi over the licence's
    ''' items that are currently in their invoicing window (InvoiceFrom not after now, and InvoiceTo
    ''' null or not before now). TotalCD adds only those items that also have at least one
    ''' commission row. Commissions sums ValueAmountResolvedForeign for the licence with no date
    ''' filter. For example, active items worth 100 with a commission and 50 without give Total 150
    ''' and TotalCD 100.
    ''' </summary>
    Public Shared ReadOnly Property LicenceOverview(IDLicence As Integer) As CommissionSummary
        Get
            Try
                Using Cmd As New SQLClient.SQLCommand
                    Cmd.CommandText = ("DECLARE" _
                                       & "    @TotalCD decimal (18,4) = isnull((SELECT" _
                                       & " SUM (Cena_Celkem_PoSleve_Cizi) FROM GLOBAL_Tasks_Licences" _
                                       & " LEFT JOIN (SELECT Count(ID) as ItemsCount, IDLicenceItem FROM GLOBAL_Tasks_Licences_Commisions group by IDLicenceItem) Commisssions on Commisssions.IDLicenceItem = GLOBAL_Tasks_Licences.ID WHERE" _
                                       & " ID_Licence=" & IDLicence & " and isnull(Commisssions.ItemsCount,0) > 0 AND (CASE WHEN InvoiceFrom <= GetDate() AND (InvoiceTo >=GetDate() OR InvoiceTo is null) THEN 1 ELSE 0 END) = 1 " _
                                       & " ),0.00)" _
                                       & " DECLARE" _
                                       & "    @Total decimal (18,4) = isnull((SELECT" _
                                       & " SUM (Cena_Celkem_PoSleve_Cizi) FROM GLOBAL_Tasks_Licences" _
                                       & " WHERE ID_Licence=" & IDLicence & " AND (CASE WHEN InvoiceFrom <= GetDate() AND (InvoiceTo >=GetDate() OR InvoiceTo is null) THEN 1 ELSE 0 END) = 1 " _
                                       & " ),0.00)" _
                                       & " DECLARE" _
                                       & "    @Commissions decimal (18,4) = isnull((SELECT Sum(ValueAmountResolvedForeign) " _
                                       & " from dbo.fn_CommissionLicenceItem() WHERE IDLicence = " & IDLicence & "),0.00)" _
                                       & " SELECT    " _
                                       & " @Total as Total, @TotalCD as TotalCD, @Commissions as  Commissions ")
                    Dim R As Microsoft.Data.SqlClient.SqlDataReader = Cmd.ExecuteReader
                    Dim Obj As CommissionSummary
                    ' The final SELECT of the variables always yields one row with nulls replaced
                    ' by 0, so the empty CommissionSummary is reached mainly through the exception
                    ' path.
                    If R.Read Then
                        Obj = New CommissionSummary(R("Total"), R("TotalCD"), R("Commissions"))
                    Else
                        Obj = New CommissionSummary
                    End If
                    R.Close()
                    Return Obj

                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                Return New CommissionSummary
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Succeeds even when no row matched; returns False only after a logged exception.
    ''' </summary>
    Public Shared Function Delete(ID As Integer) As Boolean
        Try
            Using Cmd As New SQLClient.SQLCommand
                Cmd.CommandText = "DELETE GLOBAL_Tasks_Licences_Commisions WHERE ID=" & ID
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
