Namespace RALMETECInformation
    ''' <summary>
    ''' Empty public class in RALMETECInformation; it holds no data of its own.
    ''' </summary>
    Public Class PartnerSellInfo
    End Class
End Namespace
