' Maintains the ACCOUNTING_Book table. It deletes a fiscal year or month, moves postings from one
' account number to another on the left or right side, and rebuilds entries for one document,
' delivery note or payment by running a stored procedure. Each method concatenates integer
' arguments into SQL and runs it through the ElvaLia command wrapper. Failures are caught and
' logged, so callers get False, or -2 from ReplaceAccountAsync, instead of an exception. Buffer
' calls the three Rebuild methods for each queued item, and their Boolean result decides whether
' that item leaves the queue.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports System.Threading.Tasks

Namespace Accounting

    Public Class Book

        ''' <summary>
        ''' Clears the whole year, because passing Month 0 makes the other overload leave out the
        ''' FiscalMonth filter.
        ''' </summary>
        Public Shared Function Clear(Year As Integer) As Object
            Return Clear(Year, 0)
        End Function

        ''' <summary>
        ''' Month 3 appends AND FiscalMonth=3; 0 or a negative value appends nothing, so every month
        ''' of the year is deleted. The Boolean result is returned boxed as Object.
        ''' </summary>
        Public Shared Function Clear(Year As Integer, Month As Integer) As Object
            Try
                Using SQL As New SQLClient.SQLCommand
                    SQL.CommandText = "DELETE ACCOUNTING_Book" &
                                      " WHERE FiscalYear=" & Year & (If(Month > 0, " AND FiscalMonth=" & Month, ""))
                    Call SQL.ExecuteNonQuery(3)
                End Using
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Blocks on the async version's Result and returns the same codes.
        ''' </summary>
        Public Shared Function ReplaceAccount(params As ReplaceAccountParams) As Integer
            Return ReplaceAccountAsync(params).Result
        End Function
        ''' <summary>
        ''' With the defaults, IDBranch -1 means all branches and FiscalMonth 0 means the whole
        ''' year, and both sides start selected.
        ''' </summary>
        Public Class ReplaceAccountParams
            Public Property IDBranch As Integer = -1
            Public Property OriginalAccount As Integer = 0
            Public Property NewAccount As Integer = 0
            Public Property FiscalYear As Integer = 0
            Public Property FiscalMonth As Integer = 0
            Public Property LeftSide As Boolean = True
            Public Property RightSide As Boolean = True
        End Class

        Public Shared Async Function ReplaceAccountAsync(params As ReplaceAccountParams) As Task(Of Integer)
            Try
                Using SQL As New SQLClient.SQLCommand

                    ' At most one side is updated per call: when LeftSide is True the left update
                    ' returns at once, so RightSide is checked only when LeftSide is False.
                    If params.LeftSide Then

                        ' Example: OriginalAccount 501, NewAccount 502, FiscalMonth 0 and IDBranch
                        ' -1 give SET AccountLeft=502 WHERE FiscalYear=<year> And AccountLeft=501,
                        ' with no month or branch condition.
                        SQL.CommandText = "UPDATE     ACCOUNTING_Book " &
                                          "SET        AccountLeft=" & params.NewAccount &
                                          " WHERE      FiscalYear=" & params.FiscalYear &
                                          "            And AccountLeft=" & params.OriginalAccount &
                                          "            " & If(params.FiscalMonth > 0, " AND FiscalMonth=" & params.FiscalMonth, "") &
                                          "            " & If(params.IDBranch <> -1, " AND IDBranch=" & params.IDBranch, "") & " " & ""

                        Return Await SQL.ExecuteNonQueryAsync(3)

                    ElseIf params.RightSide Then

                        ' Mirror of the left-side statement, matching and setting AccountRight
                        ' instead.
                        SQL.CommandText = "UPDATE     ACCOUNTING_Book " &
                                          "SET        AccountRight=" & params.NewAccount &
                                          " WHERE      FiscalYear=" & params.FiscalYear &
                                          "            And AccountRight=" & params.OriginalAccount &
                                          "            " & If(params.FiscalMonth > 0, " AND FiscalMonth=" & params.FiscalMonth, "") &
                                          "            " & If(params.IDBranch <> -1, " AND IDBranch=" & params.IDBranch, "") & " " & ""

                        Return Await SQL.ExecuteNonQueryAsync(3)

                    End If
                End Using
                ' -1 means neither side was selected, and -2 means the update threw. Callers can
                ' tell these apart from the update result.
                Return -1

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return -2
            End Try
        End Function

        ''' <summary>
        ''' Runs sp_ACCOUNTING_ProcessDocument with the document ID and IDConfig; True only means
        ''' the call completed without an exception.
        ''' </summary>
        Public Shared Function RebuildDocument(ID As Integer, IDConfig As Integer) As Boolean
            Try
                Using SQL As New SQLClient.SQLCommand
                    SQL.CommandText = "EXEC sp_ACCOUNTING_ProcessDocument " & ID & ", " & IDConfig
                    Call SQL.ExecuteNonQuery(3)
                End Using
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Same pattern as RebuildDocument, but runs sp_ACCOUNTING_ProcessWarehouse.
        ''' </summary>
        Public Shared Function RebuildDeliveryNote(ID As Integer, IDConfig As Integer) As Boolean
            Try
                Using SQL As New SQLClient.SQLCommand
                    SQL.CommandText = "EXEC sp_ACCOUNTING_ProcessWarehouse " & ID & ", " & IDConfig
                    Call SQL.ExecuteNonQuery(3)
                End Using
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Same pattern again, running sp_ACCOUNTING_ProcessPayment.
        ''' </summary>
        Public Shared Function RebuildPayment(ID As Integer, IDConfig As Integer) As Boolean
            Try
                Using SQL As New SQLClient.SQLCommand
                    SQL.CommandText = "EXEC sp_ACCOUNTING_ProcessPayment " & ID & ", " & IDConfig
                    Call SQL.ExecuteNonQuery(3)
                End Using
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function
    End Class
End Namespace
