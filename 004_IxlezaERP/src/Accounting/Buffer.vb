' Drains the ACCOUNTING_Buffer queue as a background AsyncWorker. Process counts the queued rows
' for progress and then reads each ID and IDScopeSource. It passes each item to the matching Book
' rebuild method with the configuration given to the constructor, and deletes the row once the
' rebuild reports success. Failed rebuilds, and sources other than the three handled values, stay
' queued for a later run. Cancellation is checked after each progress report, so the loop stops
' between items rather than inside a rebuild.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Processing


Namespace Accounting
    Public Class Buffer
        Inherits AsyncWorker

        Private _IDConfig As Integer = -1
        ReadOnly Property IDConfig As Integer
            Get
                Return _IDConfig
            End Get
        End Property

        Public Sub New(IDConfig As Integer)
            MyBase.New(True, Culture.Translation.Translator.TranslateObject("Zpracování účetního zásobníku"), True, PerformanceImpact.low)
            _IDConfig = IDConfig
        End Sub


        Protected Overrides Sub Process()

            Try
                Using SQL As New SQLClient.SQLCommand
                    Dim PartCount As Integer
                    SQL.CommandText = "SELECT count(*) FROM ACCOUNTING_Buffer "
                    ' The count is read before the item query, so rows added in between can make
                    ' the progress text show more items than PartCount.
                    PartCount = SQL.ScalarInt32
                    SQL.CommandText = "SELECT ID, IDScopeSource FROM ACCOUNTING_Buffer "
                    Dim i As Integer = 0
                    While SQL.Read
                        ReportProgress(PartCount, i, "Item " & i & " from " & PartCount)
                        i += 1
                        If CancelPending Then Exit While
                        Dim ID As Integer = CInt(SQL.Reader("ID", -1))
                        ' An unknown or defaulted source such as -1 matches no Case, so Done stays
                        ' False and the row is not removed.
                        Dim Source As AccountingScopeSources = CType(CInt(SQL.Reader("IDScopeSource", -1)), AccountingScopeSources)
                        Dim Done As Boolean = False

                        Select Case Source

                            Case AccountingScopeSources.documents
                                Done = Book.RebuildDocument(ID, IDConfig)

                            Case AccountingScopeSources.warehouse
                                Done = Book.RebuildDeliveryNote(ID, IDConfig)

                            Case AccountingScopeSources.payments
                                Done = Book.RebuildPayment(ID, IDConfig)

                        End Select
                        ' Remove uses its own command while this reader is still open, and deletes
                        ' only rows matching both the ID and the source.
                        If Done Then Buffer.Remove(ID, Source)
                    End While
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Remove all reprocessed documents (headers) in (line) definitions from the buffer.
        ''' </summary>
        Public Shared Sub Remove(IDDocument As Integer, ScopeSource As AccountingScopeSources)
            Using SQL As New SQLClient.SQLCommand
                SQL.CommandText = "DELETE ACCOUNTING_Buffer" &
                                  " WHERE ID=" & IDDocument & " AND IDScopeSource = " & CInt(ScopeSource)
                Call SQL.ExecuteNonQuery(5)
            End Using
        End Sub

        ''' <summary>
        ''' Current queue length, read with nolock so the query does not wait on locks held by the
        ''' worker's deletes.
        ''' </summary>
        Public Shared ReadOnly Property BufferSize As Integer
            Get
                Using SQL As New SQLClient.SQLCommand
                    SQL.CommandText = "SELECT Count(*) FROM ACCOUNTING_Buffer with (nolock) "
                    Return SQL.ScalarInt32
                End Using
            End Get
        End Property

    End Class
End Namespace
