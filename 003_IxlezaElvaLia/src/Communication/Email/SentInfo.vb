' Records the outcome of sending one message (attachment count, success flag and error text) and
' leaves persistence to each subclass's SaveEmailSentInfo.
Namespace Communication.Email
    Public MustInherit Class SentInfo

        Public Property Msg As Message
        Public Property NumberOfAttachments As Integer = 0
        Public Property IsSent As Boolean = False
        Public Property ErrorText As String = ""

        Public MustOverride Sub SaveEmailSentInfo()

        Public Sub New(ByVal Msg As Message)
            Me.Msg = Msg

        End Sub

    End Class

End Namespace
