Namespace WSExchange.WSExchangeOrders
    ''' <summary>
    ''' Class whose only members are two empty nested classes, OrderRequestResponse and
    ''' OrderRequestResponse3.
    ''' </summary>
    Public Class OrderRequest
        Public Class OrderRequestResponse
        End Class
        Public Class OrderRequestResponse3
        End Class
    End Class
End Namespace
