' Carries the result of validating registration login details: IsValid, error or success text, and
' a WrongValue string, all set freely by the caller.
Namespace Entities

    Public Class ValidateRegistrationLoginInformationsResponse

        Public Property IsValid As Boolean

        Public Property ErrorText As String

        Public Property SuccessText As String

        Public Property WrongValue As String

    End Class

End Namespace
