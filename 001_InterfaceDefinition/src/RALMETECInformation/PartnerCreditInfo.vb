Namespace RALMETECInformation
    ''' <summary>
    ''' Public class in RALMETECInformation that declares no fields or methods.
    ''' </summary>
    Public Class PartnerCreditInfo
    End Class
End Namespace
