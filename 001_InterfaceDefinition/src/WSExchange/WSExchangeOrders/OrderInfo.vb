Namespace WSExchange.WSExchangeOrders
    ''' <summary>
    ''' Empty public class in WSExchange.WSExchangeOrders, with no members.
    ''' </summary>
    Public Class OrderInfo
    End Class
End Namespace
