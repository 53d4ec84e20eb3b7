' Declares SMTP connection settings as overridable abstract-class properties: server, port,
' credentials, sender address and the SSL and STARTTLS flags.
Namespace Communication.Email
    Public MustInherit Class SMTP

        Public Overridable Property SMTPServer As String
        Public Overridable Property SMTPServerPort As Integer
        Public Overridable Property SMTPServerLogin As String
        Public Overridable Property SMTPServerPass As String
        Public Overridable Property SMTPServerMailFrom As String
        Public Overridable Property SMTPUseSSL As Boolean
        Public Overridable Property SMTPStartTLS As Boolean

    End Class


End Namespace
