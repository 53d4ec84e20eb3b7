Namespace Entities
    ''' <summary>
    ''' List of warehouses. Items starts empty, not Nothing.
    ''' </summary>
    <Serializable>
    Public Class Stocks
        Public Property Items As List(Of Entities.StockItem)

        Public Sub New()
            Me.Items = New List(Of Entities.StockItem)
        End Sub
    End Class

    ''' <summary>
    ''' Plain holder. ID and names are not validated.
    ''' </summary>
    <Serializable>
    Public Class StockItem
        Public Property ID As Integer
        Public Property Name As String
        Public Property ShortName As String
        ''' <summary>
        ''' A distribution warehouse; the web shop totals these apart from the normal ones.
        ''' </summary>
        Public Property Distributive As Boolean
        ''' <summary>
        ''' The web shop shows only a symbol for this warehouse, never its quantity.
        ''' </summary>
        Public Property IconsOnly As Boolean

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal shortName As String)
            Me.ID = id
            Me.Name = name
            Me.ShortName = shortName
        End Sub
    End Class
End Namespace
