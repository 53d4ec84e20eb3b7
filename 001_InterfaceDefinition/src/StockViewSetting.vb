''' <summary>
''' The warehouses whose stock the web shop shows, as a list of Ixleza.ERP.Entities.StockItem.
''' </summary>
<Serializable>
Public Class StockViewSetting
    Inherits Ixleza.ERP.Entities.Stocks

    ''' <summary>
    ''' Whether the list is a user's own warehouses rather than the shop's.
    ''' </summary>
    Public ReadOnly Property UserStock As Boolean

    Public Sub New(userStock As Boolean)
        Me.UserStock = userStock
    End Sub

    ''' <summary>
    ''' The warehouse with the ID, or Nothing when it is not listed.
    ''' </summary>
    Public ReadOnly Property Item(id As Integer) As Ixleza.ERP.Entities.StockItem
        Get
            Return Items.Find(Function(s) s.ID = id)
        End Get
    End Property

    Public ReadOnly Property ItemsNormal As List(Of Ixleza.ERP.Entities.StockItem)
        Get
            Return Items.FindAll(Function(s) Not s.Distributive)
        End Get
    End Property

    Public ReadOnly Property ItemsDistributive As List(Of Ixleza.ERP.Entities.StockItem)
        Get
            Return Items.FindAll(Function(s) s.Distributive)
        End Get
    End Property
End Class
