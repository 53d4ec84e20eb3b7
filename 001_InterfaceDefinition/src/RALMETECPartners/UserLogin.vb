Namespace RALMETECPartners
    ''' <summary>
    ''' Public class in the RALMETECPartners namespace with no members declared.
    ''' </summary>
    Public Class UserLogin
    End Class
End Namespace
