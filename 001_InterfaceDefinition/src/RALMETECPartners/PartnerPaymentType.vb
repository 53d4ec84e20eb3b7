Namespace RALMETECPartners
    ''' <summary>
    ''' Public class in RALMETECPartners that declares no fields or methods.
    ''' </summary>
    Public Class PartnerPaymentType
    End Class
End Namespace
