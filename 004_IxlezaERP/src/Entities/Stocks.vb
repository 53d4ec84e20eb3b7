Namespace Entities
    ''' <summary>
    ''' List of warehouses. Items starts empty, not Nothing.
    ''' </summary>
    Public Class Stocks
        Public Property Items As List(Of Entities.StockItem)

        Public Sub New()
            Me.Items = New List(Of Entities.StockItem)
        End Sub
    End Class

    ''' <summary>
    ''' Plain holder. ID and names are not validated.
    ''' </summary>
    Public Class StockItem
        Public Property ID As Integer
        Public Property Name As String
        Public Property ShortName As String

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal shortName As String)
            Me.ID = id
            Me.Name = name
            Me.ShortName = shortName
        End Sub
    End Class
End Namespace
