' Turns favourite-item flags from web-service types (the ws alias) into DataContract-serialisable
' entities; the collection converts each source item through the PrefferedItem copying
' constructor.
Imports ws = Ixleza.ERP.Entities.WS
Imports System.Runtime.Serialization

Namespace Entities

  <DataContract>
  Public Class PrefferedItems

    ''' <summary>
    ''' Položky oblíbených položek
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DataMember>
    Public Property Items As List(Of PrefferedItem)

    Public Sub New()

      Me.Items = New List(Of PrefferedItem)

    End Sub

    ''' <summary>
    ''' Projects every ws item into a new PrefferedItem in source order; an empty source gives an
    ''' empty list.
    ''' </summary>
    Public Sub New(prefferedItems As ws.PrefferedItems)

      Me.Items = (From x In prefferedItems.Items
                  Select New PrefferedItem(x)).ToList

    End Sub

  End Class

  <DataContract>
  Public Class PrefferedItem

    Public Sub New(itemID As Integer, isFavorite As Boolean)

      Me.ItemID = itemID
      Me.IsFavorite = isFavorite

    End Sub

    ''' <summary>
    ''' Copies only ItemID and IsFavorite, unchanged.
    ''' </summary>
    Public Sub New(prefferedItem As ws.PrefferedItem)

      Me.ItemID = prefferedItem.ItemID
      Me.IsFavorite = prefferedItem.IsFavorite

    End Sub

    ''' <summary>
    ''' ID položky
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DataMember>
    Public Property ItemID As Integer

    ''' <summary>
    ''' Je favorit?
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DataMember>
    Public Property IsFavorite As Boolean


  End Class

End Namespace
