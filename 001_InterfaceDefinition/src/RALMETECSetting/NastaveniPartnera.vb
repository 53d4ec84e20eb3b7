Namespace RALMETECSetting
    ''' <summary>
    ''' Empty public class in RALMETECSetting, with no fields or methods.
    ''' </summary>
    Public Class NastaveniPartnera
    End Class
End Namespace
