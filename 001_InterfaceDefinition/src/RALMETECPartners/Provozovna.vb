Namespace RALMETECPartners
    ''' <summary>
    ''' Empty public class in RALMETECPartners; it holds no data of its own.
    ''' </summary>
    Public Class Provozovna
    End Class
End Namespace
