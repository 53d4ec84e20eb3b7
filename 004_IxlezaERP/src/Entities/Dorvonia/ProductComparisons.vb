' Groups OE entries: OEGroups owns a list of OEGroupItem, and each item ties an OE code and name
' to a product, a manufacturer and an item count, plus a selection flag.
Namespace Entities.Dorvonia
Public Class OEGroups

#Region "Properties"

    Public Property Items() As List(Of OEGroupItem)

#End Region

#Region "Constructors"

    Public Sub New()
        Me.Items = New List(Of OEGroupItem)
    End Sub

#End Region

End Class

Public Class OEGroupItem

#Region "Properties"

    Public Property ID() As Integer
    Public Property ProductID() As Integer
    Public Property OE() As String
    Public Property Name() As String
    Public Property ManufacturerName() As String
    Public Property ItemsCount() As Integer
    Public Property IsSelected() As Boolean

#End Region

#Region "Constructors"

    Public Sub New(ByVal id As Integer, ByVal productID As Integer, ByVal oe As String, ByVal name As String, manufacturerName As String, itemsCount As Integer)
        Me.ID = id
        Me.ProductID = productID
        Me.OE = oe
        Me.Name = name
        Me.ManufacturerName = manufacturerName
        Me.ItemsCount = itemsCount
        ' Every item starts unselected; only the IsSelected setter changes this after
        ' construction.
        Me.IsSelected = False
    End Sub

#End Region

End Class
End Namespace
