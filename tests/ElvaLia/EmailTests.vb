Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Ixleza.ElvaLia.Communication.Email

Public Class EmailTests

    ' The ERP supplies these parts of a mail the same way: its own sender settings, message,
    ' sent-info record and mailer that calls Send.
    Private Class Sender : Inherits SMTP
    End Class
    Private Class Mail : Inherits Message
    End Class
    Private Class Record : Inherits SentInfo
        ''' <summary>
        ''' Set when SaveEmailSentInfo runs, so the tests can see the record was saved even when
        ''' sending fails.
        ''' </summary>
        Public Saved As Boolean
        Public Sub New(Msg As Message)
            MyBase.New(Msg)
        End Sub
        Public Overrides Sub SaveEmailSentInfo()
            Saved = True
        End Sub
    End Class
    Private Class Mailer : Inherits Email
        ''' <summary>
        ''' SentInfo is set before Send because the tests read the outcome (IsSent, ErrorText,
        ''' Saved) from the same Info object.
        ''' </summary>
        Public Function Post(Msg As Message, Info As SentInfo) As Boolean
            SentInfo = Info
            Return Send(Msg)
        End Function
    End Class

    ''' <summary>
    ''' A one-connection SMTP server on 127.0.0.1 that accepts everything and logs each line.
    ''' </summary>
    Private Shared Function StartSmtp(Log As StringBuilder) As Integer
        ' Port 0 lets the system pick a free port, which the function returns for the mail
        ' settings.
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        ' The worker serves a single connection and then stops listening, so a second connection
        ' would not be accepted.
        Dim Worker As New Thread(Sub()
                                     Using Client = Listener.AcceptTcpClient(), Stream = Client.GetStream(),
                                           Reader As New StreamReader(Stream), Writer As New StreamWriter(Stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                                         ' The 220 greeting must come first, because an SMTP
                                         ' client waits for it before sending EHLO.
                                         Writer.WriteLine("220 test ESMTP")
                                         Dim Line = Reader.ReadLine()
                                         While Line IsNot Nothing
                                             ' The worker appends under a lock on Log because the
                                             ' test thread reads Log after Post returns.
                                             SyncLock Log
                                                 Log.AppendLine(Line)
                                             End SyncLock
                                             ' After DATA, message lines are logged up to the lone
                                             ' ".", so headers such as Content-Type end up in the
                                             ' log. Line is then "." and gets "250 ok".
                                             If Line = "DATA" Then
                                                 Writer.WriteLine("354 go on")
                                                 Do
                                                     Line = Reader.ReadLine()
                                                     SyncLock Log
                                                         Log.AppendLine(Line)
                                                     End SyncLock
                                                 Loop Until Line Is Nothing OrElse Line = "."
                                             End If
                                             ' QUIT gets 221 and every other command gets 250.
                                             ' That includes EHLO, whose one-line reply lists no
                                             ' extensions, so STARTTLS is never offered.
                                             Writer.WriteLine(If(Line = "QUIT", "221 bye", "250 ok"))
                                             Line = Reader.ReadLine()
                                         End While
                                     End Using
                                     Listener.Stop()
                                 End Sub)
        ' A background thread does not keep the test process alive if the client never connects or
        ' never closes.
        Worker.IsBackground = True
        Worker.Start()
        Return CType(Listener.LocalEndpoint, IPEndPoint).Port
    End Function

    Private Shared Function NewMail(Port As Integer) As Mail
        ' Login and password are empty. The MAIL FROM line checked below must carry this sender
        ' address.
        Dim Server As New Sender With {.SMTPServer = "127.0.0.1", .SMTPServerPort = Port, .SMTPServerLogin = "", .SMTPServerPass = "", .SMTPServerMailFrom = "shop@example.test"}
        Return New Mail With {.Sender = Server, .Recipient = "to@example.test", .RecipientCopy = "cc@example.test", .Subject = "Objednávka 15"}
    End Function

    <Fact>
    Public Sub SendsAnHtmlMailWithAttachmentThroughSmtp()
        Dim Log As New StringBuilder
        Dim Msg = NewMail(StartSmtp(Log))
        Msg.Content = "<p>Dobrý den</p>"
        Dim Attachment = Path.GetTempFileName()
        File.WriteAllText(Attachment, "report")
        ' AttachmentText takes a file path, and the temporary file is deleted at the end of the
        ' test.
        Msg.AttachmentText = Attachment
        Dim Info As New Record(Msg)

        Assert.True(New Mailer().Post(Msg, Info))
        ' After a successful send, both the sent flag and the saved flag of the record must be
        ' set.
        Assert.True(Info.IsSent And Info.Saved)
        Assert.Equal(1, Info.NumberOfAttachments)
        Dim Session = Log.ToString()
        Assert.Contains("MAIL FROM:<shop@example.test>", Session)
        Assert.Contains("RCPT TO:<to@example.test>", Session)
        Assert.Contains("RCPT TO:<cc@example.test>", Session)
        Assert.Contains("Content-Type: text/html", Session)
        Assert.Contains("Content-Disposition: attachment", Session)
        File.Delete(Attachment)
    End Sub

    <Fact>
    Public Sub PlainTextAndAFailedConnection()
        ' Comparison signs alone do not count as HTML, but a real tag such as <b> does.
        Assert.False(Email.IsHTML("1 < 2 and 3 > 2"))
        Assert.True(Email.IsHTML("x <b>bold</b> y"))

        ' The probe takes a free port and releases it at once, so a connection to that port is
        ' expected to be refused.
        Dim Probe As New TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Dim ClosedPort = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
        Dim Msg = NewMail(ClosedPort)
        Msg.Content = "plain"
        Dim Info As New Record(Msg)

        Assert.False(New Mailer().Post(Msg, Info))
        Assert.False(Info.IsSent)
        ' The record is saved even after a failed send, and its ErrorText names the
        ' SocketException.
        Assert.True(Info.Saved)
        Assert.Contains("SocketException", Info.ErrorText)
    End Sub

    <Fact>
    Public Sub StartTlsIsRequiredWhenTheSenderAsksForIt()
        Dim Log As New StringBuilder
        Dim Msg = NewMail(StartSmtp(Log))
        ' The fake server never offers STARTTLS, so with SMTPStartTLS set the send must fail
        ' before any MAIL FROM is written.
        Msg.Sender.SMTPStartTLS = True
        Msg.Content = "plain"
        Dim Info As New Record(Msg)

        Assert.False(New Mailer().Post(Msg, Info))
        Assert.Contains("STARTTLS", Info.ErrorText)
        Assert.DoesNotContain("MAIL FROM", Log.ToString())
    End Sub

End Class
