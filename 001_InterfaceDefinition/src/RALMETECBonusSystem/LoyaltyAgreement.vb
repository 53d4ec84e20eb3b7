Namespace RALMETECBonusSystem
    ''' <summary>
    ''' Public class in RALMETECBonusSystem that declares no fields or methods.
    ''' </summary>
    Public Class LoyaltyAgreement
    End Class
End Namespace
