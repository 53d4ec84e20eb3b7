Namespace RALMETECFinance
    ''' <summary>
    ''' Empty public class in RALMETECFinance, declaring no fields or methods.
    ''' </summary>
    Public Class InvoiceList
    End Class
End Namespace
