Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in the RALMETEC namespace; no fields or methods.
    ''' </summary>
    Public Class Td2AciConfiguration
    End Class
End Namespace
