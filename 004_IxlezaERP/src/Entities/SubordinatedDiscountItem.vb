' Attaches a discount and a minimum margin to one product classification node, pairing
' ProductGroupID with a ProductGroupItem.Types level so the ID is read against that level.
Namespace Entities
Public Class SubordinatedDiscountItem

    Public Property ID As Integer
    Public Property ProductGroupID As Integer
    Public Property ProductGroupType As ProductGroupItem.Types
    Public Property Discount As Double
    Public Property MinimumMargin As Double

    Public Sub New(ByVal id As Integer, ByVal productGroupID As Integer, ByVal productGroupType As ProductGroupItem.Types, ByVal discount As Double, ByVal minimumMargin As Double)

        Me.ID = id
        Me.ProductGroupID = productGroupID
        Me.ProductGroupType = productGroupType
        Me.Discount = discount
        Me.MinimumMargin = minimumMargin
    End Sub
End Class
End Namespace
