' Sends messages through Email.SendMessage to a minimal SMTP peer on a loopback port and checks
' the recorded dialogue. SendThroughLocalPeer writes the sender account and the debug redirection
' into the shared configuration, starts ServeOneMessage on a worker task, sends, and returns the
' lines the peer received. Its Finally stops the listener, resets the configuration, clears Loaded
' and turns logger exceptions back on, because all of these are process-wide and later tests
' depend on them.
Imports System.Net
Imports System.Net.Sockets
Imports Ixleza.ERP.Config
Imports ERPEmail = Ixleza.ERP.Communication.Email

Public Class ERPEmailTests

    ' Sends Msg through Email.SendMessage with the sender configured as an SMTP account on a
    ' listener this test starts on 127.0.0.1, and returns what the listener was told. The settings
    ' are held as if loaded from an empty settings table; the history row has no database to go to.
    Private Shared Function SendThroughLocalPeer(Msg As ERPEmail.Message, Optional PresetAddress As String = "") As String
        ' Port 0 lets the operating system pick a free port; the port actually taken is read back
        ' from LocalEndpoint when the account is configured.
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        ConfigurationRepository.Loaded = True
        ' Switched off for the send and back on in Finally, so the logger does not throw while
        ' SendMessage runs.
        Ixleza.ElvaLia.Logs.Logger.ThrowExeptions = False
        Try
            ' The peer is started on its own task before SendMessage connects, because
            ' AcceptTcpClient blocks until the client arrives.
            Dim Dialogue = Threading.Tasks.Task.Run(Function() ServeOneMessage(Listener))
            With Configuration(Of [Global].Communication.Email.ClientEmailAccount).O
                .SMTPServer = "127.0.0.1"
                .SMTPServerPort = CType(Listener.LocalEndpoint, IPEndPoint).Port
                .SMTPServerMailFrom = "erp@example.com"
            End With
            With Configuration(Of [Global].Development.Options).O
                ' Redirection is turned on only when a preset address is given; the default empty
                ' string leaves it off.
                .DebugModeAllEmailsSendToPresetEmailAddress = PresetAddress.Length > 0
                .DebugModePresetEmailAddress = PresetAddress
            End With
            Assert.True(ERPEmail.Email.SendMessage(Msg))
            ' Waits at most ten seconds for the peer to finish, so a stalled dialogue fails the
            ' test instead of hanging it.
            Assert.True(Dialogue.Wait(10000))
            Return Dialogue.Result
        Finally
            Listener.Stop()
            ' Resets the settings written above, so tests that run later do not inherit the SMTP
            ' account or the redirection.
            ConfigurationRepository.ResetToDefault(False)
            ConfigurationRepository.Loaded = False
            Ixleza.ElvaLia.Logs.Logger.ThrowExeptions = True
        End Try
    End Function

    ''' <summary>
    ''' Plays the server side of one SMTP session and returns every client line, one per line. It
    ''' greets with 220, answers 354 to DATA, 250 to the lone dot that ends the body and to any
    ''' other command, and 221 to QUIT, after which it stops; a closed connection also ends the
    ''' loop.
    ''' </summary>
    Private Shared Function ServeOneMessage(Listener As TcpListener) As String
        Using Client = Listener.AcceptTcpClient(), Stream = Client.GetStream(),
              Reader As New StreamReader(Stream), Writer As New StreamWriter(Stream) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim Log As New Text.StringBuilder
            Dim InData As Boolean = False
            Writer.WriteLine("220 localhost")
            Do
                Dim Line = Reader.ReadLine()
                If Line Is Nothing Then Exit Do
                Log.AppendLine(Line)
                If InData Then
                    ' Body lines are only logged while InData is set, which is why header lines
                    ' such as Subject appear in the returned text.
                    If Line = "." Then InData = False : Writer.WriteLine("250 queued")
                ElseIf Line.StartsWith("DATA") Then
                    InData = True : Writer.WriteLine("354 go on")
                ElseIf Line.StartsWith("QUIT") Then
                    Writer.WriteLine("221 bye") : Exit Do
                Else
                    Writer.WriteLine("250 ok")
                End If
            Loop
            Return Log.ToString
        End Using
    End Function

    <Fact>
    Public Sub SendMessageUsesTheConfiguredSender()
        Dim Dialogue = SendThroughLocalPeer(New ERPEmail.Message With {.Recipient = "customer@example.com", .Subject = "Order 42", .Content = "Shipped."})
        Assert.Contains("MAIL FROM:<erp@example.com>", Dialogue)
        Assert.Contains("RCPT TO:<customer@example.com>", Dialogue)
        Assert.Contains("Subject: Order 42", Dialogue)
    End Sub

    <Fact>
    Public Sub DebugModeSendsOnlyToThePresetAddress()
        ' A copy recipient is set as well, to check that redirection drops it along with the main
        ' recipient.
        Dim Dialogue = SendThroughLocalPeer(New ERPEmail.Message With {.Recipient = "customer@example.com", .RecipientCopy = "boss@example.com", .Subject = "Test", .Content = "x"}, "tester@example.com")
        Assert.Contains("RCPT TO:<tester@example.com>", Dialogue)
        Assert.DoesNotContain("customer@example.com", Dialogue)
        Assert.DoesNotContain("boss@example.com", Dialogue)
    End Sub

End Class
