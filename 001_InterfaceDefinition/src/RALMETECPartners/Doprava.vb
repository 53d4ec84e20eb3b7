Namespace RALMETECPartners
    ''' <summary>
    ''' Empty public class in RALMETECPartners, with no members of its own.
    ''' </summary>
    Public Class Doprava
    End Class
End Namespace
