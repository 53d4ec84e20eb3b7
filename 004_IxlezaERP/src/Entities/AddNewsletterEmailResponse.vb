' Carries the outcome of a newsletter sign-up: a validity flag plus error or success text, and
' IsValid starts False because there is no constructor.
Namespace Entities

    Public Class AddNewsletterEmailResponse

        Public Property IsValid As Boolean

        Public Property ErrorText As String

        Public Property SuccessText As String

    End Class

End Namespace
