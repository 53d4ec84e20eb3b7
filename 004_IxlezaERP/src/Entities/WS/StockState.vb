' Service-side copy of a stock state: the copy constructor converts an ERP.Entities.StockState,
' wrapping the main stock and each other stock in new StockDisposition objects.
Imports System.Runtime.Serialization

Namespace Entities.WS
    <DataContract(Name:="StockState")>
    Public Class StockState

        <DataMember()>
        Public Property IsOnStock As Boolean
        <DataMember()>
        Public Property OtherStocksTotalAmount As Double
        <DataMember()>
        Public Property MainStock As StockDisposition
        <DataMember()>
        Public Property OtherStocks As New List(Of StockDisposition)
        <DataMember()>
        Public Property DistributionAmount As Double

        Sub New()

        End Sub

        Sub New(stockState As ERP.Entities.StockState)
            ' A Nothing source skips the copy and leaves the defaults: MainStock is Nothing and
            ' OtherStocks is empty.
            If stockState IsNot Nothing Then
                Me.IsOnStock = stockState.IsOnStock
                Me.OtherStocksTotalAmount = stockState.OtherStocksTotalAmount
                Me.MainStock = New StockDisposition(stockState.MainStock)
                ' Each entry becomes a new StockDisposition, so this list is separate from the
                ' source's list.
                Me.OtherStocks = stockState.OtherStocks.Select(Function(x) New StockDisposition(x)).ToList()
                Me.DistributionAmount = stockState.DistributionAmount
            End If
        End Sub

    End Class
End Namespace
