Namespace Entities
    ''' <summary>
    ''' Serializable like the other entity types, though it declares no fields to serialize.
    ''' </summary>
    <Serializable()>
    Public Class StockItemWithDeliveryTime
    End Class
End Namespace
