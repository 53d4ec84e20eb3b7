Namespace RALMETECBasket
    ''' <summary>
    ''' Empty public class in RALMETECBasket; it holds no data of its own.
    ''' </summary>
    Public Class BasketContentGrouped
    End Class
End Namespace
