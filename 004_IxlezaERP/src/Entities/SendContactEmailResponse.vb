' Reports a contact-form send, where IsValid is computed on each read and is true only when the
' name, phone and message checks all passed and IsSended is true.
Namespace Entities

    <Serializable>
    Public Class SendContactEmailResponse

        Public ReadOnly Property IsValid As Boolean
            Get
                Return IsNameValid AndAlso IsPhoneValid AndAlso IsMessageValid AndAlso IsSended
            End Get
        End Property

        Public Property ErrorText As String

        Public Property SuccessText As String

        Public Property IsNameValid As Boolean

        Public Property IsPhoneValid As Boolean

        Public Property IsMessageValid As Boolean

        Public Property IsSended As Boolean

        ''' <summary>
        ''' The field checks start as passed so validation only has to clear failing ones, while
        ''' IsSended starts False, so IsValid stays false until the caller marks the send done.
        ''' </summary>
        Public Sub New()
            Me.IsNameValid = True
            Me.IsPhoneValid = True
            Me.IsMessageValid = True
        End Sub

    End Class

End Namespace
