Namespace RALMETECFinance
    ''' <summary>
    ''' Empty public class in RALMETECFinance; no fields, properties or methods.
    ''' </summary>
    Public Class SazbaDPH
    End Class
End Namespace
