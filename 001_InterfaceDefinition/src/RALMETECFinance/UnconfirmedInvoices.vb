Namespace RALMETECFinance
    ''' <summary>
    ''' Public class in RALMETECFinance that declares no members at all.
    ''' </summary>
    Public Class UnconfirmedInvoices
    End Class
End Namespace
