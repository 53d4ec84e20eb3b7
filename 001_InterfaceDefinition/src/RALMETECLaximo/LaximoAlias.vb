Namespace RALMETECLaximo
    ''' <summary>
    ''' Empty public class in RALMETECLaximo, with no members of its own.
    ''' </summary>
    Public Class LaximoAlias
    End Class
End Namespace
