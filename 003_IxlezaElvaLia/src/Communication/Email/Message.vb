Imports System.Net.Mail

Namespace Communication.Email
''' <summary>
''' Represents a message about a mail, a notification or something
''' else.
''' </summary>
Public MustInherit Class Message


    Public Property Sender As SMTP = Nothing
    Public Property IDPartnerCRM As Integer = -1
    Public Property SMTPServer As String = ""
    Public Property Recipient As String = ""
    Public Property ReplyTo As String = ""
    Public Property RecipientCopy As String = ""
    Public Property Subject As String = ""
    Public Property ConnectTimeout As Integer = 30
    Public Property Content As String = ""
    Public Property AttachmentFileNames As New AttachmentList() 'Only attachment as files (ex: PDF DocExport)
    Public Property AttachmentFiles As New List(Of System.Net.Mail.Attachment) 'Attached file from Browser (UpLoad)
    Public Property AttachmentText As String = "" '...From user or Server Processing (ex: SendMail VBA if Coma separated is set by the user)
    Public Property PrintReportID As Integer = -1
    Public Property TaskSetID As Integer = -1
    Public Property LicenseID As Integer = -1 'Information about licensing
    Public Property Source As MessageSource = MessageSource._NA
End Class

Public Class AttachmentList
    Inherits List(Of AttachmentItem)

    Public Sub New()

    End Sub

    Public ReadOnly Property ComaSeparatedPaths As String
        Get
            Dim iRet As String = ""
            For Each item As AttachmentItem In Me
                If iRet.Length = 0 Then
                    iRet &= item.FileFullPath
                Else
                    iRet &= ";" & item.FileFullPath
                End If
            Next
            Return iRet
        End Get
    End Property

End Class

Public Class AttachmentItem
    Public ReadOnly Property FileName As String = ""
    Public ReadOnly Property FileFullPath As String = ""

    Public Sub New(FullPath As String)
        Me.FileFullPath = FullPath
        Me.FileName = FullPath.Substring(FullPath.LastIndexOf("\") + 1)
    End Sub

End Class
End Namespace
