Namespace RALMETECFinance
    ''' <summary>
    ''' Empty public class in RALMETECFinance; it holds no data of its own.
    ''' </summary>
    Public Class InformationAboutPaymentCollection
    End Class
End Namespace
