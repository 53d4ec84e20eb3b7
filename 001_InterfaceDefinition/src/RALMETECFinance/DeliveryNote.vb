Namespace RALMETECFinance
    ''' <summary>
    ''' Empty public class in RALMETECFinance, with no members of its own.
    ''' </summary>
    Public Class DeliveryNote
    End Class
End Namespace
