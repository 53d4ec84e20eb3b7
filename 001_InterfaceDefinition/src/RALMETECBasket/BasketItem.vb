Namespace RALMETECBasket
    ''' <summary>
    ''' Empty public class in RALMETECBasket, declaring no fields or methods.
    ''' </summary>
    Public Class BasketItem
    End Class
End Namespace
