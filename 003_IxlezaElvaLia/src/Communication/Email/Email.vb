Imports System.Text.RegularExpressions
Imports System.Net.Mail
Imports System.IO
Imports MimeKit
Imports MailKit.Net.Smtp
Imports System.Text

Namespace Communication.Email
''' <summary>
''' Base for mail senders. A subclass sets SentInfo before calling Send to have the outcome recorded
''' and saved.
''' </summary>
Public MustInherit Class Email

    Protected Property SentInfo As SentInfo = Nothing

    ''' <summary>
    ''' Sends with normal priority.
    ''' </summary>
    Protected Function Send(ByVal Msg As Message) As Boolean
        Return Send(Msg, System.Net.Mail.MailPriority.Normal)
    End Function

    ''' <summary>
    ''' Builds a MimeMessage from Msg, then connects, authenticates if needed and sends. It returns
    ''' False on any exception and stores the exception text in SentInfo. The Finally block saves
    ''' SentInfo whether or not sending succeeded.
    ''' </summary>
    Protected Function Send(ByVal Msg As Message, ByVal Priority As System.Net.Mail.MailPriority) As Boolean
        Try
            Using client As New MailKit.Net.Smtp.SmtpClient
                ' Create the e-mail message
                Dim emailObj As New MimeKit.MimeMessage()
                ' An unparseable sender address throws, and the outer Catch turns that into a
                ' False result.
                emailObj.From.Add(InternetAddress.Parse(Msg.Sender.SMTPServerMailFrom))

                If String.IsNullOrWhiteSpace(Msg.ReplyTo) Then
                    emailObj.ReplyTo.Add(InternetAddress.Parse(Msg.Sender.SMTPServerMailFrom))
                Else
                    emailObj.ReplyTo.Add(InternetAddress.Parse(Msg.ReplyTo))
                End If

                emailObj.Subject = Msg.Subject

                ' Any value other than these three leaves MimeKit's default priority in place.
                Select Case Priority
                    Case System.Net.Mail.MailPriority.High
                        emailObj.Priority = MimeKit.MessagePriority.Urgent
                    Case System.Net.Mail.MailPriority.Low
                        emailObj.Priority = MimeKit.MessagePriority.NonUrgent
                    Case System.Net.Mail.MailPriority.Normal
                        emailObj.Priority = MimeKit.MessagePriority.Normal
                End Select

                Dim BodyBuilder As New MimeKit.BodyBuilder
                Select Case IsHTML(Msg.Content)
                    Case True
                        BodyBuilder.HtmlBody = Msg.Content
                    Case Else
                        BodyBuilder.TextBody = Msg.Content
                End Select

                ' Commas become semicolons, so "a@x,b@y;c@z" yields three recipients. Empty
                ' segments are skipped and unparseable addresses are dropped without error.
                ' Msg.Recipient itself is rewritten on the caller's object.
                Msg.Recipient = Msg.Recipient.Replace(",", ";")
                For Each EmailAddr As String In Msg.Recipient.Split(";")
                    If EmailAddr.Length > 0 Then
                        Try
                            emailObj.To.Add(MimeKit.InternetAddress.Parse(EmailAddr))
                        Catch
                        End Try
                    End If
                Next

                Msg.RecipientCopy = Msg.RecipientCopy.Replace(",", ";")
                For Each EmailAddr As String In Msg.RecipientCopy.Split(";")
                    If EmailAddr.Length > 0 Then
                        Try
                            emailObj.Cc.Add(MimeKit.InternetAddress.Parse(EmailAddr))
                        Catch
                        End Try
                    End If
                Next

                ' Explicit attachment text takes precedence; AttachmentFileNames is used only when
                ' that text is empty. Only paths that exist as files are attached, each counted in
                ' SentInfo, and missing files are skipped silently.
                Msg.AttachmentText = Msg.AttachmentText.Replace(",", ";") & ""
                Dim StrAttach As String = Msg.AttachmentText
                If StrAttach.Length = 0 And Msg.AttachmentFileNames.ComaSeparatedPaths.Length > 0 Then
                    StrAttach = Msg.AttachmentFileNames.ComaSeparatedPaths
                End If

                If StrAttach.Length > 0 Then
                    Dim AttachList As New List(Of String)(StrAttach.Split(";"))
                    For Each FileName As String In AttachList
                        If FileName.Length > 0 Then
                            If File.Exists(FileName) = True Then
                                BodyBuilder.Attachments.Add(FileName)
                                If Me.SentInfo IsNot Nothing Then Me.SentInfo.NumberOfAttachments += 1
                            End If
                        End If
                    Next
                End If

                ' Attachment from FileAttachment (memory of browse)
                If Msg.AttachmentFiles IsNot Nothing Then
                    For Each Att As System.Net.Mail.Attachment In Msg.AttachmentFiles
                        Using MemStrm As New System.IO.MemoryStream
                            ' Copies from the stream's current position into memory so the bytes
                            ' can be added as a MimeKit attachment.
                            Att.ContentStream.CopyTo(MemStrm)
                            BodyBuilder.Attachments.Add(Att.Name, MemStrm.ToArray, MimeKit.ContentType.Parse(Att.ContentType.MediaType))
                            If Me.SentInfo IsNot Nothing Then Me.SentInfo.NumberOfAttachments += 1
                        End Using
                    Next
                End If

                ' File name parameters are written as RFC 2047 encoded words.
                For Each item In BodyBuilder.Attachments
                    For Each xParam In item.ContentDisposition.Parameters
                        xParam.EncodingMethod = MimeKit.ParameterEncodingMethod.Rfc2047
                    Next
                Next

                emailObj.Body = BodyBuilder.ToMessageBody
                emailObj.Body.ContentType.CharsetEncoding = Encoding.UTF8

                ' The server certificate is accepted only when there are no SSL policy errors.
                client.ServerCertificateValidationCallback = Function(mysender, certificate, chain, sslPolicyErrors) sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
                client.CheckCertificateRevocation = False
                ' ConnectTimeout is in seconds and MailKit wants milliseconds: the default 30
                ' becomes 30000.
                client.Timeout = (Msg.ConnectTimeout * 1000)
                ' StartTLS is used when it is requested and the port is not 465. If port 465 has
                ' StartTLS set, or SSL is set, the connection uses Auto. With neither flag it uses
                ' None.
                If Msg.Sender.SMTPStartTLS = True And Msg.Sender.SMTPServerPort <> 465 Then
                    client.Connect(Msg.Sender.SMTPServer, Msg.Sender.SMTPServerPort, MailKit.Security.SecureSocketOptions.StartTls)
                ElseIf Msg.Sender.SMTPUseSSL = True Or Msg.Sender.SMTPStartTLS = True Then
                    client.Connect(Msg.Sender.SMTPServer, Msg.Sender.SMTPServerPort, MailKit.Security.SecureSocketOptions.Auto)
                Else
                    client.Connect(Msg.Sender.SMTPServer, Msg.Sender.SMTPServerPort, MailKit.Security.SecureSocketOptions.None)
                End If

                ' Authenticates only when both login and password are non-empty.
                If Msg.Sender.SMTPServerLogin.Length > 0 And Msg.Sender.SMTPServerPass.Length > 0 Then
                    client.Authenticate(Msg.Sender.SMTPServerLogin, Msg.Sender.SMTPServerPass)
                End If
                client.Send(emailObj)

                If Me.SentInfo IsNot Nothing Then Me.SentInfo.IsSent = True
                If Me.SentInfo IsNot Nothing Then Me.SentInfo.ErrorText = ""
                Return True
            End Using
        Catch e As Exception
            If Me.SentInfo IsNot Nothing Then Me.SentInfo.IsSent = False
            If Me.SentInfo IsNot Nothing Then Me.SentInfo.ErrorText = e.ToString
            Return False
        Finally
            If Me.SentInfo IsNot Nothing Then Me.SentInfo.SaveEmailSentInfo()

        End Try
    End Function

    ''' <summary>
    ''' True when the text has an opening tag and a closing tag with the same name:
    ''' "&lt;b&gt;x&lt;/b&gt;" matches through the backreference, while a lone "&lt;br&gt;" or "a
    ''' &lt; b" does not. "." does not cross newlines, so a pair split across lines matches only if
    ''' another pair sits on one line. A Nothing input throws inside IsMatch and returns False.
    ''' </summary>
    Public Shared Function IsHTML(ByVal Data As String) As Boolean
        Try
            Dim regExp As Regex = New Regex("<\s*([^ >]+)[^>]*>.*?<\s*/\s*\1\s*>")
            Return regExp.IsMatch(Data)
        Catch
            Return False
        End Try
    End Function

End Class
End Namespace
