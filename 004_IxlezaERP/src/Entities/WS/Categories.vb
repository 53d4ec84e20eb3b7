' Web-service data contract for a category tree: a cross ID plus two lists of CategoryItem, Items
' and Shortcuts. It can be built empty, from an ID alone, or by converting an
' Ixleza.ERP.Entities.Categories, where each source item is wrapped in a new CategoryItem.
Imports Ixleza.ERP.Entities
Imports System.Runtime.Serialization

Namespace Entities.WS
  <DataContract(Name:="Categories")>
  Public Class Categories

#Region " Properties "

    <DataMember()>
    Public Property CrossID As Integer
    <DataMember()>
    Public Property Items As List(Of CategoryItem)
    <DataMember()>
    Public Property Shortcuts As List(Of CategoryItem)

#End Region

#Region " Constructors "

    Public Sub New()
      MyBase.New()

      Items = New List(Of CategoryItem)
      Shortcuts = New List(Of CategoryItem)
    End Sub

    Public Sub New(crossID As Integer)
      MyBase.New()

      Items = New List(Of CategoryItem)
      Shortcuts = New List(Of CategoryItem)
      Me.CrossID = crossID
    End Sub

    ''' <summary>
    ''' The source and both of its lists must not be Nothing, because CrossID is read and Select is
    ''' called on them directly.
    ''' </summary>
    Public Sub New(categoryItem As Ixleza.ERP.Entities.Categories)
      MyBase.New()

      Items = New List(Of CategoryItem)
      Shortcuts = New List(Of CategoryItem)
      CrossID = categoryItem.CrossID
      Items = categoryItem.Items.Select(Function(x) New CategoryItem(x)).ToList()
      Shortcuts = categoryItem.Shortcuts.Select(Function(x) New CategoryItem(x)).ToList()
    End Sub

#End Region

  End Class

End Namespace
