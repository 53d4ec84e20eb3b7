Namespace RALMETECInformation
    ''' <summary>
    ''' Empty public class in RALMETECInformation, with no members of its own.
    ''' </summary>
    Public Class ContactCenter
    End Class
End Namespace
