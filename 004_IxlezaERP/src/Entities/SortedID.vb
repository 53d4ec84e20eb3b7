' Pairs a string sort key with an integer ID and can also carry a code and a priority. Two flags
' control whether the main stock and the other stocks are ignored in delivery times. Every
' constructor sets both flags to False, so they change only through their setters.
Namespace Entities
<Serializable>
Public Class SortedID
    Public Property SortKey As [String]
    Public Property ID As Integer
    Public Property Code As [String]
    Public Property Priority As Integer
    Public Property IgnoreMainStockInDeliveryTimes As Boolean
    Public Property IgnoreOtherStocksInDeliveryTimes As Boolean

    ''' <summary>
    ''' Code stays Nothing and Priority stays 0.
    ''' </summary>
    Public Sub New(sortKey As [String], id As Integer)
        Me.SortKey = sortKey
        Me.ID = id
        Me.IgnoreMainStockInDeliveryTimes = False
        Me.IgnoreOtherStocksInDeliveryTimes = False
    End Sub

    Public Sub New(sortKey As [String], id As Integer, code As [String])
        Me.SortKey = sortKey
        Me.ID = id
        Me.Code = code
        Me.IgnoreMainStockInDeliveryTimes = False
        Me.IgnoreOtherStocksInDeliveryTimes = False
    End Sub

    ''' <summary>
    ''' The only constructor that sets Priority, while the other two leave it at 0.
    ''' </summary>
    Public Sub New(sortKey As [String], id As Integer, code As [String], priority As Integer)
        Me.SortKey = sortKey
        Me.ID = id
        Me.Code = code
        Me.Priority = priority
        Me.IgnoreMainStockInDeliveryTimes = False
        Me.IgnoreOtherStocksInDeliveryTimes = False
    End Sub
End Class
End Namespace
