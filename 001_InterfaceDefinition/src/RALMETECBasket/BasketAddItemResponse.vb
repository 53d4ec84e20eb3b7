Namespace RALMETECBasket
    ''' <summary>
    ''' Public class in RALMETECBasket that declares no fields or methods.
    ''' </summary>
    Public Class BasketAddItemResponse
    End Class
End Namespace
