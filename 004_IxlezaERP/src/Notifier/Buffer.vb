' Runs as a background worker that walks the NOTIFIER_Buffer table and builds notifications for
' the documents listed there. Process first counts the rows for progress reporting, then reads
' each document id and type. It hands customer orders to ProcessOrder and logs every row that was
' not processed. ProcessOrder is shared, so it can also be called on its own, optionally deleting
' the document's existing notification statuses first.
Imports Ixleza.ERP.Processing
Imports Ixleza.ERP.Errors

Namespace Notifier
    Public Class Buffer : Inherits AsyncWorker
        Public Sub New()
            MyBase.New(True, "Zpracování mezipaměti notifikací", True, PerformanceImpact.low)
        End Sub
        Protected Overrides Sub Process()

            Using Command As New NSCore.SQLClient.SQLCommand

                Dim StartTime As DateTime = DateTime.Now

                'celkový počet
                Command.CommandText = "SELECT count(*) FROM NOTIFIER_Buffer "
                ' The count comes from a separate query before the listing, so rows added in
                ' between can make the progress figures differ from the rows actually read.
                Dim TotalCount As Integer = Command.ScalarInt32
                'seznam
                Command.CommandText = "SELECT IDDocument, IDDocumentType" &
                    " FROM NOTIFIER_Buffer"
                Dim CurrentCount As Integer = 0
                While Command.Read
                    ' Progress is reported before the counter rises, so the first row shows as
                    ' item 0 of the total.
                    ReportProgress(TotalCount,
                                   CurrentCount,
                                  "Item " & CurrentCount & " from " & TotalCount)
                    CurrentCount += 1
                    ' After a cancel, the closing log line still runs and reports the full count,
                    ' not the number of rows handled.
                    If CancelPending Then Exit While

                    'načtení položky bufferu
                    Dim IDDocument = CInt(Command.Reader("IDDocument", -1))
                    Dim IDDocumentType As NotifiedDocument = CInt(Command.Reader("IDDocumentType", -1))
                    Dim Processed As Boolean = False

                    'sestavení notifikací
                    If IDDocumentType = NotifiedDocument.CustomerOrder Then Processed = ProcessOrder(IDDocument, False)

                    If Not Processed Then AppendLogErr("Can't process notification buffer item (" & IDDocument & "," & IDDocumentType.ToString & ")")
                End While
                AppendLog("Notification buffer has processed " & TotalCount & " documents.")
            End Using

        End Sub
        Public Shared Function ProcessOrder(
                ByVal IDDocument As Integer,
                ByVal Recreate As Boolean
            ) As Boolean
            Try
                Using Command As New NSCore.SQLClient.SQLCommand
                    'smazání původních stavů notifikací
                    If Recreate Then Command.CommandText &=
                        "DELETE NOTIFIER_Statuses WHERE IDDocument=" & IDDocument & " And IDDocumentType=" & NotifiedDocument.CustomerOrder & " " & vbNewLine
                    Command.CommandText &=
                        "EXEC sp_NOTIFIER_ProcessOrder " & IDDocument
                    Command.ExecuteNonQuery(3)
                End Using
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function
    End Class
End Namespace
