' Wraps a list of item IDs with favourite flags for service transfer. Each ERP-side entry is
' converted one by one into a new list.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="PrefferedItems")>
  Public Class PrefferedItems
    <DataMember()>
    Public Property Items As New List(Of PrefferedItem)

    Sub New()
    End Sub

    Sub New(prefferedItems As Ixleza.ERP.Entities.PrefferedItems)
      ' The source and its Items must be non-null, but individual Nothing entries are tolerated by
      ' the element constructor.
      Items = prefferedItems.Items.Select(Function(x) New PrefferedItem(x)).ToList
    End Sub

  End Class

  <DataContract(Name:="PrefferedItem")>
  Public Class PrefferedItem
    <DataMember()>
    Public Property ItemID As Integer

    <DataMember()>
    Public Property IsFavorite As Boolean

    Sub New()
    End Sub

    Sub New(itemID As Integer, isFavorite As Boolean)
      Me.ItemID = itemID
      Me.IsFavorite = isFavorite
    End Sub

    ''' <summary>
    ''' A Nothing source leaves ItemID at 0 and IsFavorite False, rather than failing.
    ''' </summary>
    Sub New(prefferedItem As Ixleza.ERP.Entities.PrefferedItem)
      If prefferedItem IsNot Nothing Then
        ItemID = prefferedItem.ItemID
        IsFavorite = prefferedItem.IsFavorite
      End If
    End Sub
  End Class

End Namespace
