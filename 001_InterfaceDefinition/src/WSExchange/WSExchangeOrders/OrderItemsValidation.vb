Namespace WSExchange.WSExchangeOrders
    ''' <summary>
    ''' Public class in WSExchange.WSExchangeOrders that declares no fields or methods.
    ''' </summary>
    Public Class OrderItemsValidation
    End Class
End Namespace
