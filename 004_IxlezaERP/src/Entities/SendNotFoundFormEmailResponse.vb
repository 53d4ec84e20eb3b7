' Reports a not-found form submission, where IsValid needs the name, phone, message and email
' checks to pass and IsSended to be true, so any single false flag makes the whole result invalid.
Namespace Entities

    <Serializable>
    Public Class SendNotFoundFormEmailResponse

        Public ReadOnly Property IsValid As Boolean
            Get
                Return IsNameValid AndAlso IsPhoneValid AndAlso IsMessageValid AndAlso IsSended AndAlso IsEmailValid
            End Get
        End Property

        Public Property ErrorText As String

        Public Property SuccessText As String

        Public Property IsNameValid As Boolean

        Public Property IsPhoneValid As Boolean

        Public Property IsMessageValid As Boolean

        Public Property IsEmailValid As Boolean

        Public Property IsSended As Boolean

        ''' <summary>
        ''' All four input checks start True, so a fresh instance is invalid only because IsSended
        ''' is False. For example, after setting IsSended to True with no failed checks, IsValid
        ''' returns true.
        ''' </summary>
        Public Sub New()
            Me.IsNameValid = True
            Me.IsPhoneValid = True
            Me.IsMessageValid = True
            Me.IsEmailValid = True
        End Sub
    End Class

End Namespace
