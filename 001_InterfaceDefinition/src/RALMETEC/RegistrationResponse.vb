Namespace RALMETEC
    ''' <summary>
    ''' Public class in the RALMETEC namespace with no members declared.
    ''' </summary>
    Public Class RegistrationResponse
    End Class
End Namespace
