' Appends timestamped lines and exception reports to daily text files in the application
' directory. Each file is named after the entry assembly, or after the application name when there
' is none. Each call reopens its file in append mode. On any failure, a call retries by recursing
' with a higher attempt count, sleeping 50 ms first, for up to ten retries. After the last retry
' fails, the exception is rethrown only if ThrowExeptions is set; otherwise the record is dropped.
Imports System.IO
Imports System.Reflection

Namespace Logs
Public Class Logger

    ''' <summary>
    ''' Used by both writers: when False, a record that still fails after its tenth retry is lost
    ''' without an error.
    ''' </summary>
    Shared Property ThrowExeptions As Boolean = True

    Public Shared Sub WriteLine()
        WriteRecord("".PadRight(60, "-"), 1)
    End Sub

    Public Shared Sub WriteLog(Text As String)
        WriteRecord(Text, 1)
    End Sub

    Private Shared Sub WriteRecord(Text As String, Attempt As Integer)
        Try

            ' Appends to one file per day; this name uses ddMMyyyy, while the exception log uses
            ' yyyyMMdd.
            ' A host without an entry assembly, such as a web server, logs under its process name.
            Using writer As New StreamWriter(Ixleza.ElvaLia.Application.Directory & "\" & If(Assembly.GetEntryAssembly()?.GetName.Name, Ixleza.ElvaLia.Application.Name) & ".Log_" & Date.Now.Date.ToString("ddMMyyyy") & ".txt", True)

                writer.WriteLine(Date.Now.ToString("dd.MM.yy HH:mm:ss") & " " & Text)

            End Using

        Catch ex As Exception
            ' Attempt starts at 1, so attempts 1 to 10 each retry and the eleventh failure ends
            ' the chain.
            If Attempt <= 10 Then
                Threading.Thread.Sleep(50)
                WriteRecord(Text, Attempt + 1)
            Else
                If ThrowExeptions Then
                    Throw ex
                End If
            End If
        End Try
    End Sub

    Public Shared Sub LogException(text As String, exc As Exception)
        LogException(text, exc, 1)
    End Sub

    Private Shared Sub LogException(text As String, exc As Exception, Attempt As Integer)
        Dim record As String = ""
        Try
            Using writer As New StreamWriter(Ixleza.ElvaLia.Application.Directory & "\" & If(Assembly.GetEntryAssembly()?.GetName.Name, Ixleza.ElvaLia.Application.Name) & ".ExLog_" & Date.Now.Date.ToString("yyyyMMdd") & ".txt", True)
                ' Holds the outer exception only; a Nothing TargetSite or StackTrace is written as
                ' empty text.
                record = $"{Date.Now.ToString("dd.MM.yy HH:mm:ss")}: {text}{vbCrLf}Request.path: (not available within Ixleza.Core){vbCrLf}Exception: {exc.Message}{vbCrLf}Source: {exc.Source}{vbCrLf}TargetSite: {(If(exc.TargetSite, "")).ToString}{vbCrLf}StackTrace:{(If(exc.StackTrace, "")).ToString}{vbCrLf}"
                writer.WriteLine(record)
                If exc.InnerException IsNot Nothing Then
                    ' This extends record instead of replacing it, so the second write repeats the
                    ' outer details before the inner exception's. Only one level of inner
                    ' exception is followed.
                    record = $"{record}InnerException: {exc.InnerException.Message}{vbCrLf}Source: {exc.InnerException.Source}{vbCrLf}TargetSite: {(If(exc.InnerException.TargetSite, "")).ToString}{vbCrLf}StackTrace:{(If(exc.InnerException.StackTrace, "")).ToString}{vbCrLf}"
                    writer.WriteLine(record)
                End If
            End Using
        Catch ex As Exception
            If Attempt <= 10 Then
                Threading.Thread.Sleep(50)
                LogException(text, exc, Attempt + 1)
            Else
                If ThrowExeptions Then
                    Throw ex
                End If
            End If
        End Try
    End Sub

End Class
End Namespace
