Namespace RALMETECFinance
    ''' <summary>
    ''' Public class in the RALMETECFinance namespace with no members declared.
    ''' </summary>
    Public Class Invoice
    End Class
End Namespace
