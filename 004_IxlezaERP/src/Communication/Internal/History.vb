' Removes old rows from netcom_messages.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors

Namespace Communication.Internal
Public Class History

#Region "Public Static Methods"

    ''' <summary>
    ''' Uses a default retention of 30 days.
    ''' </summary>
    Public Shared Sub Clear()
        Clear(30)
    End Sub

    ''' <summary>
    ''' Deletes messages whose datum is more than DaysPast days before now and returns
    ''' ExecuteNonQuery's result, or 0 after a logged error.
    ''' </summary>
    Public Shared Function Clear(DaysPast As Integer) As Integer
        Try
            Using Cmd As New SQLClient.SQLCommand
                Cmd.CommandTimeout = 300
                Cmd.CommandText = "delete netcom_messages where datum <dateadd(day," & DaysPast * -1 & ",GetDate())"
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
