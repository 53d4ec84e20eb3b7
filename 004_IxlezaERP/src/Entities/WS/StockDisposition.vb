Imports System.Runtime.Serialization

Namespace Entities.WS
    ''' <summary>
    ''' The contract name is fixed to StockDisposition, so the serialized name stays the same even
    ''' if the class is renamed.
    ''' </summary>
    <DataContract(Name:="StockDisposition")>
    Public Class StockDisposition

        <DataMember()>
        Public Property StockID As Integer
        <DataMember()>
        Public Property Amount As Double
        <DataMember()>
        Public Property ForeignDeliveryTime As String

        ''' <summary>
        ''' Leaves every property at its default: StockID 0, Amount 0 and ForeignDeliveryTime
        ''' Nothing.
        ''' </summary>
        Sub New()

        End Sub

        ''' <summary>
        ''' ForeignDeliveryTime stays Nothing.
        ''' </summary>
        Sub New(stockID As Integer, amount As Double)
            Me.StockID = stockID
            Me.Amount = amount
        End Sub

        ''' <summary>
        ''' A Nothing entity gives StockID 0, Amount 0 and ForeignDeliveryTime Nothing.
        ''' </summary>
        Sub New(stockDisposition As ERP.Entities.StockDisposition)
            If stockDisposition IsNot Nothing Then
                ' The three values are copied one by one, so later changes to the ERP entity do
                ' not reach this object.
                Me.StockID = stockDisposition.StockID
                Me.Amount = stockDisposition.Amount
                Me.ForeignDeliveryTime = stockDisposition.ForeignDeliveryTime
            End If
        End Sub

    End Class
End Namespace
