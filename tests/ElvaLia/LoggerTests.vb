Imports Ixleza.ElvaLia.Logs

Public Class LoggerTests

    Private Shared Function LogText(Pattern As String, Marker As String) As String
        ' Single requires exactly one matching log file to contain the marker, so files from other
        ' runs or days cannot satisfy the test.
        Return Directory.GetFiles(Ixleza.ElvaLia.Application.Directory, Pattern).Select(Function(F) File.ReadAllText(F)).Single(Function(T) T.Contains(Marker))
    End Function

    <Fact>
    Public Sub WritesLinesAndExceptionsIntoTheApplicationFolder()
        ' A new GUID per run marks this test's entries among everything else in the shared log
        ' files.
        Dim Marker = Guid.NewGuid().ToString()
        Logger.WriteLog("printing started " & Marker)
        Logger.WriteLine()
        Dim Inner As Exception = Nothing
        Try
            Throw New IOException("offline")
        Catch ex As IOException
            Inner = ex
        End Try
        Logger.LogException("print failed " & Marker, New InvalidOperationException("no printer", Inner))

        ' The line log puts its date in the file name as ddMMyyyy, the exception log as yyyyMMdd.
        ' Lines are taken from the marker on, and WriteLine is expected to add a line ending in 60
        ' dashes.
        Dim Lines = LogText("*.Log_" & Date.Now.ToString("ddMMyyyy") & ".txt", Marker).Split({Environment.NewLine}, StringSplitOptions.None).SkipWhile(Function(L) Not L.Contains(Marker)).ToList()
        Assert.EndsWith(" printing started " & Marker, Lines(0))
        Assert.EndsWith(" " & New String("-"c, 60), Lines(1))
        Dim ExLog = LogText("*.ExLog_" & Date.Now.ToString("yyyyMMdd") & ".txt", Marker)
        ExLog = ExLog.Substring(ExLog.IndexOf(Marker))
        Assert.Contains("Exception: no printer", ExLog)
        ' The inner exception's message, Source and TargetSite are expected on consecutive lines
        ' joined by CRLF.
        Assert.Contains("InnerException: offline" & vbCrLf & "Source: " & Inner.Source & vbCrLf & "TargetSite: " & Inner.TargetSite.ToString(), ExLog)
    End Sub

End Class
