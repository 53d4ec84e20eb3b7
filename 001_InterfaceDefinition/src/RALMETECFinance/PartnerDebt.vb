Namespace RALMETECFinance
    ''' <summary>
    ''' Public class in RALMETECFinance with no members of its own.
    ''' </summary>
    Public Class PartnerDebt
    End Class
End Namespace
