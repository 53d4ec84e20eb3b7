Namespace Core
''' <summary>
''' The program's error log: Error.log in the data folder, one line a message with its time.
''' </summary>
Public Class ErrorLogger
    Private Shared ReadOnly iLock As New Object

    Public Shared Sub Log(ByVal Text As String)
        SyncLock iLock
            IO.File.AppendAllText(IO.Path.Combine(Current.ServerSettings.DataFolderPath, "Error.log"), Date.Now.ToString("dd.MM.yy HH:mm:ss") & " " & Text & vbCrLf)
        End SyncLock
    End Sub
End Class
End Namespace
