' Holds one product's price, surcharges and stock entries with delivery times as a Serializable
' type that callers fill after construction.
Namespace Entities.WcfApi
<Serializable()> Public Class PriceAndStockStateWithDeliveryTimes2

    Public Property ProductID As Integer
    Public Property Price As Price
#Disable Warning IDE1006 ' Naming Styles
    Public Property Surcharges As List(Of Surcharge)
    Public Property Stocks As List(Of Ixleza.ERP.Entities.StockItemWithDeliveryTime)
#Enable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Both lists start empty so callers can add to them at once; Price stays Nothing until
    ''' assigned.
    ''' </summary>
    Public Sub New(productID As Integer)
        Me.ProductID = productID
        Me.Surcharges = New List(Of Surcharge)
        Me.Stocks = New List(Of Ixleza.ERP.Entities.StockItemWithDeliveryTime)
    End Sub

End Class
End Namespace
