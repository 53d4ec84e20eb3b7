Namespace RALMETECCurrency
    ''' <summary>
    ''' Empty public class in RALMETECCurrency, with no fields or methods.
    ''' </summary>
    Public Class ParentCurrency
    End Class
End Namespace
