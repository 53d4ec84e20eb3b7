' Works on the payment rows in DOKLADY_Uhrady for one document. ClearTemporary sets the amounts of
' temporary rows to zero instead of deleting them, so those rows stay but add nothing to paid sums
' that include temporary rows. LastReceivedDate gives the latest payment date, leaving out
' correction and cash-out entries.
Imports System.Reflection
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient

Namespace Documents.Invoices
Public Class InvoicePayments

    Public Shared Function ClearTemporary(IDDocument As Integer) As Boolean
        Try
            Using Command As New SQLCommand
                Command.CommandText = "UPDATE DOKLADY_Uhrady SET Castka=0.00, Castka_Cizi=0.00, Castka_Uhrady=0.00 where ID_Doklad=" & IDDocument & " AND IsTemporary=1 "
                Command.ExecuteNonQuery(3)
                Return True
            End Using
        Catch ex As Exception
            Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' With no qualifying rows, isnull falls back to the server's current date. On error, Nothing
    ''' gives DateTime's default value (DateTime.MinValue).
    ''' </summary>
    Public Shared ReadOnly Property LastReceivedDate(IDDocument As Integer) As DateTime
        Get
            Try
                Using Command As New SQLCommand
                    Command.CommandText = "SELECT isnull(MAX(Datum),getdate()) as Datum from DOKLADY_Uhrady with (nolock) WHERE ID_Doklad=" & IDDocument & " AND ID_Uhrada_Typ not in (" & DocumentPosition.UhradaKorekce & ", " & DocumentPosition.UhradaCashOut & ") "
                    Return Command.ScalarDate
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                Return Nothing
            End Try
        End Get
    End Property

End Class
End Namespace
