' Purges old email history rows, either deleting them or blanking only their content.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors

Namespace Communication.Email
Public Class History

#Region "Public Static Methods"

    ''' <summary>
    ''' Deletes rows whose SendingDate is more than DaysPast days before now, so DaysPast 90
    ''' compares against GetDate() minus 90 days. Returns ExecuteNonQuery's result, or 0 after a
    ''' logged error.
    ''' </summary>
    Public Shared Function Clear(DaysPast As Integer) As Integer
        Try
            Using Cmd As New SQLClient.SQLCommand
                Cmd.CommandTimeout = 300
                Cmd.CommandText = "delete GLOBAL_Email_History where SendingDate < dateadd(day," & DaysPast * -1 & ",GetDate())"
                Return Cmd.ExecuteNonQuery(2)
            End Using

        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Keeps the history rows but empties EmailContent under the same age rule, with a longer
    ''' timeout.
    ''' </summary>
    Public Shared Function ClearContent(DaysPast As Integer) As Integer
        Try
            Using Cmd As New SQLClient.SQLCommand
                Cmd.CommandTimeout = 600
                Cmd.CommandText = "update GLOBAL_Email_History set EmailContent = '' where SendingDate < dateadd(day," & DaysPast * -1 & ",GetDate())"
                Return Cmd.ExecuteNonQuery(2)
            End Using

        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Return 0
    End Function

#End Region

End Class

End Namespace
