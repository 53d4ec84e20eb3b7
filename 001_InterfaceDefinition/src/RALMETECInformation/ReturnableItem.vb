Namespace RALMETECInformation
    ''' <summary>
    ''' Public class in the RALMETECInformation namespace with no members declared.
    ''' </summary>
    Public Class ReturnableItem
    End Class
End Namespace
