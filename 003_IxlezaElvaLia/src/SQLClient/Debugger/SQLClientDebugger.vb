' Execution reports for SQL commands go out through a Shared event. HandleExecuteQuery wraps the
' command text, the duration and a context string in a read-only SQLEvent and raises ExecuteQuery,
' so handlers attached anywhere receive reports from every caller.
Namespace SQLClient.Debugger
Public Class CommandHandler
    Public Shared Event ExecuteQuery(e As SQLEvent)

    Protected Friend Shared Sub HandleExecuteQuery(cmd As SQLCommand, Duration As Timespan, Context As String)
        ' With no handlers attached, RaiseEvent does nothing. The Context argument becomes the
        ' event's CallerMethod, and a null cmd fails here before anything is raised.
        RaiseEvent ExecuteQuery(New SQLEvent(Duration, cmd.CommandText, Context))
    End Sub
End Class


Public Class SQLEvent
    Private _Duration As TimeSpan = New TimeSpan(0)
    Public ReadOnly Property Duration As TimeSpan
        Get
            Return _Duration
        End Get
    End Property

    Private _CommandText As String = ""
    Public ReadOnly Property CommandText As String
        Get
            Return _CommandText
        End Get
    End Property

    Private _CallerMethod As String = ""
    Public ReadOnly Property CallerMethod As String
        Get
            Return _CallerMethod
        End Get
    End Property


    Sub New(Duration As TimeSpan, CommandText As String, CallerMethod As String)
        _Duration = Duration
        _CommandText = CommandText
        _CallerMethod = CallerMethod
    End Sub

End Class
End Namespace
