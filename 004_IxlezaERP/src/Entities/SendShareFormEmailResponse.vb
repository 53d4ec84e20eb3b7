' Reports a share-form send, where IsValid is derived from the sender, recipient email and message
' checks together with IsSended, and is true only when all four hold.
Namespace Entities

    <Serializable>
    Public Class SendShareFormEmailResponse

        Public ReadOnly Property IsValid As Boolean
            Get
                Return IsSenderValid AndAlso IsRecipientEmailValid AndAlso IsMessageValid AndAlso IsSended
            End Get
        End Property

        Public Property ErrorText As String

        Public Property SuccessText As String

        Public Property IsSenderValid As Boolean

        Public Property IsRecipientEmailValid As Boolean

        Public Property IsMessageValid As Boolean

        Public Property IsSended As Boolean

        ''' <summary>
        ''' The input checks start as passed so only failures need setting, while IsSended defaults
        ''' to False and keeps IsValid false until the caller sets it.
        ''' </summary>
        Public Sub New()
            Me.IsSenderValid = True
            Me.IsRecipientEmailValid = True
            Me.IsMessageValid = True
        End Sub
    End Class

End Namespace
