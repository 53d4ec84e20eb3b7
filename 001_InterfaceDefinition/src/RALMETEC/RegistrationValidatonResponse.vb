Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in RALMETEC, declaring no fields or methods.
    ''' </summary>
    Public Class RegistrationValidatonResponse
    End Class
End Namespace
