' Records an email send attempt as a row in GLOBAL_Email_History by overriding the save step of
' the shared SentInfo, built from the message it describes.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors

Namespace Communication.Email
Public Class SentInfo
    Inherits NSCore.Communication.Email.SentInfo

#Region "Constructors"

    Public Sub New(Msg As Message)
        MyBase.New(Msg)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Inserts one history row with every value passed as a parameter. Sender, recipient and
    ''' subject go through CorrectSQLStringRaw with a limit of 150, while content and ErrorText are
    ''' stored as given. IsSent becomes 1 or 0, the timestamp is taken at save time, and UserID
    ''' comes from the current session. A failure is logged and swallowed, so recording never throws
    ''' to the caller.
    ''' </summary>
    Public Overrides Sub SaveEmailSentInfo()
        Try
            Using Command As New SQLClient.SQLCommand
                Command.CommandText = "
  INSERT INTO     GLOBAL_Email_History(SendingDate, Source, PartnerID, EmailFrom, EmailRecipient, EmailSubject, EmailContent, NumberOfAttachments, IsSent, ErrorText, PrintReportID, TaskSetID, LicenseID, UserID) 
  VALUES          (@SendingDate, @Source, @PartnerID, @EmailFrom, @EmailRecipient, @EmailSubject, @EmailContent, @NumberOfAttachments, @IsSent, @ErrorText, @PrintReportID, @TaskSetID, @LicenseID, @UserID) "
                Command.AddParameter("@SendingDate", SqlDbType.DateTime, DateTime.Now)
                Command.AddParameter("@Source", SqlDbType.Int, Msg.Source)
                Command.AddParameter("@PartnerID", SqlDbType.Int, Msg.IDPartnerCRM)
                ' Msg.Sender must be set by this point; a null sender raises inside the Try, and
                ' only the log records it.
                Command.AddParameter("@EmailFrom", SqlDbType.NVarChar, SQLClient.Utils.Strings.CorrectSQLStringRaw(Msg.Sender.SMTPServerMailFrom, 150))
                Command.AddParameter("@EmailRecipient", SqlDbType.NVarChar, SQLClient.Utils.Strings.CorrectSQLStringRaw(Msg.Recipient, 150))
                Command.AddParameter("@EmailSubject", SqlDbType.NVarChar, SQLClient.Utils.Strings.CorrectSQLStringRaw(Msg.Subject, 150))
                Command.AddParameter("@EmailContent", SqlDbType.NVarChar, Msg.Content)
                Command.AddParameter("@NumberOfAttachments", SqlDbType.Int, NumberOfAttachments)
                Command.AddParameter("@IsSent", SqlDbType.Int, If(IsSent, 1, 0))
                Command.AddParameter("@ErrorText", SqlDbType.NVarChar, ErrorText)
                Command.AddParameter("@PrintReportID", SqlDbType.Int, Msg.PrintReportID)
                Command.AddParameter("@TaskSetID", SqlDbType.Int, Msg.TaskSetID)
                Command.AddParameter("@LicenseID", SqlDbType.Int, Msg.LicenseID)
                Command.AddParameter("@UserID", SqlDbType.Int, Session.Info.User.ID)
                Command.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

#End Region

End Class
End Namespace
