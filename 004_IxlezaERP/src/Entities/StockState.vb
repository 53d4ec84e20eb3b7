' Summarises an item's stock across a main stock, other stocks and a separate distribution amount,
' and answers lookups by stock ID. IsOnStock adds the main amount, OtherStocksTotalAmount and
' DistributionAmount. The ID lookups check MainStock before OtherStocks. The two Limited methods
' turn an amount into display text capped at a threshold.
Namespace Entities
<Serializable()>
Public Class StockState
    Public Property MainStock As StockDisposition
    Public Property OtherStocks As List(Of StockDisposition)
    Public Property DistributionAmount As Double

    ''' <summary>
    ''' Requires MainStock and OtherStocks to be non-Nothing. For example, main 0, others 0 and
    ''' distribution 2 gives True.
    ''' </summary>
    Public ReadOnly Property IsOnStock As Boolean
        Get
            Return (MainStock.Amount + OtherStocksTotalAmount + DistributionAmount) > 0
        End Get
    End Property

    ''' <summary>
    ''' Skips entries that share MainStock's StockID so the main stock is not counted twice. With
    ''' main ID 1 amount 3 and others [ID 1 amount 3, ID 2 amount 4], the result is 4.
    ''' </summary>
    Public ReadOnly Property OtherStocksTotalAmount As Double
        Get
            Dim totalAmount As Double = 0
            For Each otherStock In OtherStocks
                If otherStock.StockID <> MainStock.StockID Then
                    totalAmount += otherStock.Amount
                End If
            Next
            Return totalAmount
        End Get
    End Property

    Public Sub New()
        MainStock = New StockDisposition
        OtherStocks = New List(Of StockDisposition)
    End Sub

    Public Sub New(mainStock As StockDisposition, otherStocks As List(Of StockDisposition))
        Me.MainStock = mainStock
        Me.OtherStocks = otherStocks
        Me.DistributionAmount = 0
    End Sub

    Public Sub New(mainStock As StockDisposition, otherStocks As List(Of StockDisposition), distributionAmount As Double)
        Me.MainStock = mainStock
        Me.OtherStocks = otherStocks
        Me.DistributionAmount = distributionAmount
    End Sub

    ''' <summary>
    ''' True when the ID belongs to the main stock or to any other stock, whatever its amount.
    ''' </summary>
    Public Function HasStock(id As Integer) As Boolean
        Return MainStock.StockID = id OrElse OtherStocks.Exists(Function(x) x.StockID = id)
    End Function

    ''' <summary>
    ''' MainStock wins when its ID also appears in OtherStocks. Among duplicate IDs in OtherStocks,
    ''' Find uses the first match.
    ''' </summary>
    Public Function HasOnStock(id As Integer) As Boolean
        If MainStock.StockID = id Then
            Return (MainStock.Amount > 0)
        ElseIf OtherStocks.Exists(Function(x) x.StockID = id) Then
            Return (OtherStocks.Find(Function(x) x.StockID = id).Amount > 0)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Follows the same lookup order as HasOnStock and returns 0 for an unknown ID.
    ''' </summary>
    Public Function OnStockAmount(id As Integer) As Double
        If MainStock.StockID = id Then
            Return MainStock.Amount
        ElseIf OtherStocks.Exists(Function(x) x.StockID = id) Then
            Return OtherStocks.Find(Function(x) x.StockID = id).Amount
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' A limit of 0 gives an empty string. Limits 5, 10 and 100 cap the text: limit 10 with 12
    ''' gives "&gt; 10", and with 7 gives "7". Any other limit returns the plain amount. A negative
    ''' total returns 0, converted to the string "0".
    ''' </summary>
    Public Function GetOtherStocksLimitedAmount(limit As Double) As String
        Dim amount As Double = OtherStocksTotalAmount
        If limit = 0 Then
            Return ""
        ElseIf amount >= 0 Then
            If limit = 5.0 Then
                Return If(amount > 5, "> 5", amount.ToString)
            ElseIf limit = 10.0 Then
                Return If(amount > 10, "> 10", amount.ToString)
            ElseIf limit = 100.0 Then
                Return If(amount > 100, "> 100", amount.ToString)
            Else
                Return amount.ToString
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Applies the same limit rules as GetOtherStocksLimitedAmount, but to DistributionAmount.
    ''' </summary>
    Public Function GetDistributionStocksLimitedAmount(limit As Double) As String
        Dim amount As Double = DistributionAmount
        If limit = 0 Then
            Return ""
        ElseIf amount >= 0 Then
            If limit = 5.0 Then
                Return If(amount > 5, "> 5", amount.ToString)
            ElseIf limit = 10.0 Then
                Return If(amount > 10, "> 10", amount.ToString)
            ElseIf limit = 100.0 Then
                Return If(amount > 100, "> 100", amount.ToString)
            Else
                Return amount.ToString
            End If
        Else
            Return 0
        End If
    End Function

End Class
End Namespace
