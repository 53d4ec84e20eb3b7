Namespace RALMETECAdministrator
    ''' <summary>
    ''' Empty public class in RALMETECAdministrator, declaring no fields or methods.
    ''' </summary>
    Public Class CustomerListItem
    End Class
End Namespace
