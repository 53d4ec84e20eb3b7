Namespace RALMETECLaximo
    ''' <summary>
    ''' Public class in RALMETECLaximo that declares no fields or methods.
    ''' </summary>
    Public Class LaximoResult
    End Class
End Namespace
