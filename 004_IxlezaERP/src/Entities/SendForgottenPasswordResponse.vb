' Reports a forgotten-password request, with IsValid true only when IsEmailValid and IsSended are
' both true.
Namespace Entities

    Public Class SendForgottenPasswordResponse

        Public ReadOnly Property IsValid As Boolean
            Get
                Return IsEmailValid AndAlso IsSended
            End Get
        End Property

        Public Property ErrorText As String

        Public Property SuccessText As String

        Public Property IsEmailValid As Boolean

        ''' <summary>
        ''' Not part of IsValid, and with no constructor every flag here starts False.
        ''' </summary>
        Public Property IsCustomersEmailExisting As Boolean

        Public Property IsSended As Boolean

    End Class

End Namespace
