Namespace RALMETECBasket
    ''' <summary>
    ''' Empty public class in RALMETECBasket, with no members of its own.
    ''' </summary>
    Public Class AmountProductToDocument
    End Class
End Namespace
