Namespace RALMETECBasket
    ''' <summary>
    ''' Public class in the RALMETECBasket namespace with no members declared.
    ''' </summary>
    Public Class BasketInfo
    End Class
End Namespace
