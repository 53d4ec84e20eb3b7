' Carries a category tree node across the service boundary. The converting constructor copies the
' fields of the ERP-side category into this contract type and rebuilds its child nodes the same
' way. When the source is Nothing, the node keeps its defaults: zeros, False, Nothing strings and
' the empty lists from the property initializers.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="CategoryItem")>
  Public Class CategoryItem
    <DataMember()>
    Public Property ID As Integer

    ' Navigator key, uniqly identifies category over entire store
    <DataMember()>
    Public Property Key As String

    <DataMember()>
    Public Property Name As String

    <DataMember()>
    Public Property ChildrenCount As Integer

    <DataMember()>
    Public Property ItemsCount As Integer

    <DataMember()>
    Public Property HasImage As Boolean

    <DataMember()>
    Public Property HasChildren As Boolean

    <DataMember()>
    Public Property FullCategoryIDsPath As String

    <DataMember()>
    Public Property TargetIDs As New List(Of Integer)

    <DataMember()>
    Public Property SSD As String

    <DataMember()>
    Public Property ParentID As Integer

    <DataMember()>
    Public Property FullPathNames As New List(Of String)

    <DataMember()>
    Public Property Items As New List(Of CategoryItem)

    Sub New()
    End Sub

    ''' <summary>
    ''' The Nothing check lets a missing category become an empty node instead of throwing.
    ''' </summary>
    Sub New(categoryItem As Ixleza.ERP.Entities.CategoryItem)
      If categoryItem IsNot Nothing Then
        ID = categoryItem.ID
        Key = categoryItem.Key
        Name = categoryItem.Name
        ChildrenCount = categoryItem.ChildrenCount
        ItemsCount = categoryItem.ItemsCount
        HasImage = categoryItem.HasImage
        HasChildren = categoryItem.HasChildren
        FullCategoryIDsPath = categoryItem.FullCategoryIDsPath
        TargetIDs = categoryItem.TargetIDs
        SSD = categoryItem.SSD
        ParentID = categoryItem.ParentID
        FullPathNames = categoryItem.FullPathNames
        ' Each child goes through this same constructor, so the whole subtree is converted
        ' depth-first. A Nothing child becomes an empty node. The source's Items list itself must
        ' not be Nothing.
        Items = categoryItem.Items.Select(Function(x) New CategoryItem(x)).ToList
      End If
    End Sub

  End Class

End Namespace
