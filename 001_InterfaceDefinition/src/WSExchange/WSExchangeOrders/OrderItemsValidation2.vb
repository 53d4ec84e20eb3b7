Namespace WSExchange.WSExchangeOrders
    ''' <summary>
    ''' Empty public class in WSExchange.WSExchangeOrders; it holds no data.
    ''' </summary>
    Public Class OrderItemsValidation2
    End Class
End Namespace
