Namespace RALMETECSetting
    ''' <summary>
    ''' Empty public class in RALMETECSetting, declaring no fields or methods.
    ''' </summary>
    Public Class WEB2Configuration
    End Class
End Namespace
