' Sends a message through the inherited mailer after filling in defaults, with an optional debug
' redirect.
Imports Ixleza.ERP.Config

Namespace Communication.Email
Public Class Email
    Inherits NSCore.Communication.Email.Email

    ''' <summary>
    ''' Fills a missing sender from the client account of the session's IDStredisko. When the debug
    ''' option is on, it rewrites the caller's Msg so it goes only to the preset address with no
    ''' copy. SentInfo is attached before sending, and the message is sent at Normal priority.
    ''' </summary>
    Public Shared Function SendMessage(Msg As NSCore.Communication.Email.Message) As Boolean
        Dim Mailer = New Email
        If Msg.Sender Is Nothing Then Msg.Sender = Configuration(Of Config.[Global].Communication.Email).O(Session.Info.IDStredisko).ClientAccount.SMTPByPreference

        If Configuration(Of Config.[Global].Development.Options).O.DebugModeAllEmailsSendToPresetEmailAddress Then
            Msg.Recipient = Configuration(Of Config.[Global].Development.Options).O.DebugModePresetEmailAddress
            Msg.RecipientCopy = ""
        End If

        Mailer.SentInfo = New SentInfo(Msg)
        Return Mailer.Send(Msg, Net.Mail.MailPriority.Normal)
    End Function

    ''' <summary>
    ''' Identical to the other overload, except that the caller chooses the priority.
    ''' </summary>
    Public Shared Function SendMessage(Msg As NSCore.Communication.Email.Message, Priority As Net.Mail.MailPriority) As Boolean
        Dim Mailer = New Email
        If Msg.Sender Is Nothing Then Msg.Sender = Configuration(Of Config.[Global].Communication.Email).O(Session.Info.IDStredisko).ClientAccount.SMTPByPreference

        If Configuration(Of Config.[Global].Development.Options).O.DebugModeAllEmailsSendToPresetEmailAddress Then
            Msg.Recipient = Configuration(Of Config.[Global].Development.Options).O.DebugModePresetEmailAddress
            Msg.RecipientCopy = ""
        End If

        Mailer.SentInfo = New SentInfo(Msg)
        Return Mailer.Send(Msg, Priority)
    End Function

End Class
End Namespace
