' Describes one category node in a tree: child nodes sit in Items, Parent can point back up, and
' ParentID holds the parent as a number. The DataContract serializes only the DataMember
' properties, so a deserialized item has Parent Nothing and SortIndex 0, while HasChildren still
' works from the serialized ChildrenCount. The constructors differ in which fields they fill; all
' but the first two set ParentID to -1. Two ID paths exist side by side: FullCategoryIDsPath is
' stored as given, while FullCategoryIDsPathDynamic is computed from the Parent chain on each
' read.
Imports System.Runtime.Serialization

Namespace Entities
    <DataContract>
    Public Class CategoryItem
        <DataMember()> Public Property ID As Integer
        <DataMember()> Public Property Key As String
        <DataMember()> Public Property Name As String
        <DataMember()> Public Property Description As String
        <DataMember()> Public Property ChildrenCount As Integer
        <DataMember()> Public Property ItemsCount As Integer
        <DataMember()> Public Property NodeExpansionTypeB2B As Ecommerce.FolderSetting
        <DataMember()> Public Property NodeExpansionTypeB2C As Ecommerce.FolderSetting
        <DataMember()> Public Property NodeExpansionCountB2B As Integer
        <DataMember()> Public Property NodeExpansionCountB2C As Integer
        <DataMember()> Public Property OnStockOnly As Boolean
        <DataMember()> Public Property HasImage As Boolean
        ''' <summary>
        ''' Derived from ChildrenCount rather than from Items, so an item built with a count but no
        ''' loaded children still reports True.
        ''' </summary>
        Public ReadOnly Property HasChildren As Boolean
            Get
                Return ChildrenCount > 0
            End Get
        End Property
        <DataMember()> Public Property FullCategoryIDsPath As String
        ''' <summary>
        ''' Builds the path root-first by putting each ancestor's ID and a tilde in front; item 7
        ''' under 3 under root 1 yields "1~3~7", and an item with no Parent yields just "7".
        ''' </summary>
        Public ReadOnly Property FullCategoryIDsPathDynamic As String
            Get
                ' The Integer ID is converted to its decimal string implicitly.
                Dim result As String = ID
                Dim parentCategoryItem = Parent
                ' Stops only at an ancestor whose Parent is Nothing, so the Parent chain must end
                ' there.
                While parentCategoryItem IsNot Nothing
                    result = parentCategoryItem.ID & "~" & result
                    parentCategoryItem = parentCategoryItem.Parent
                End While
                Return result
            End Get
        End Property
        ''' <summary>
        ''' Every constructor creates this list empty, so it is Nothing only if reassigned.
        ''' </summary>
        <DataMember()> Public Property TargetIDs As List(Of Integer)
        <DataMember()> Public Property SSD As String
        <DataMember()> Public Property Link As String
        <DataMember()> Public Property ParentID As Integer
        <DataMember()> Public Property FullPathNames As List(Of String)
        <DataMember()> Public Property SEO As Seo.SeoObject
        <DataMember()> Public Property Items As List(Of CategoryItem)
        ''' <summary>
        ''' Left out of the contract; this is the link FullCategoryIDsPathDynamic walks.
        ''' </summary>
        Public Property Parent As CategoryItem
        Public Property SortIndex As Integer

        ''' <summary>
        ''' ParentID stays 0 here, unlike every constructor from the third on, which use -1.
        ''' </summary>
        Public Sub New()
            Me.FullPathNames = New List(Of String)
            Me.Items = New List(Of CategoryItem)
            Me.TargetIDs = New List(Of Integer)
        End Sub

        ''' <summary>
        ''' Fills only ID, ChildrenCount and TargetIDs; Items and FullPathNames remain Nothing and
        ''' ParentID stays 0, so callers must assign the lists before adding to them.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal childrenCount As Integer)
            Me.ID = id
            Me.ChildrenCount = childrenCount
            Me.TargetIDs = New List(Of Integer)
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal childrenCount As Integer)
            Me.ID = id
            Me.Name = name
            Me.ChildrenCount = childrenCount
            Me.ParentID = -1
            Me.Items = New List(Of CategoryItem)
            Me.FullPathNames = New List(Of String)
            Me.TargetIDs = New List(Of Integer)
        End Sub

        ''' <summary>
        ''' Picked over the next overload when the fourth argument is a List(Of String); the list is
        ''' stored by reference, so later changes the caller makes to it show through FullPathNames.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal childrenCount As Integer, ByVal fullPathNames As List(Of String), ByVal ssd As String, ByVal link As String)
            Me.ID = id
            Me.Name = name
            Me.ChildrenCount = childrenCount
            Me.ParentID = -1
            Me.SSD = ssd
            Me.Link = link
            Me.Items = New List(Of CategoryItem)
            Me.FullPathNames = fullPathNames
            Me.TargetIDs = New List(Of Integer)
        End Sub

        ''' <summary>
        ''' The string-path variant; FullPathNames is not created here and stays Nothing.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal childrenCount As Integer, ByVal fullCategoryIDsPath As String, ByVal ssd As String, ByVal link As String)
            Me.ID = id
            Me.Name = name
            Me.ChildrenCount = childrenCount
            Me.ParentID = -1
            Me.SSD = ssd
            Me.Link = link
            Me.Items = New List(Of CategoryItem)
            Me.FullCategoryIDsPath = fullCategoryIDsPath
            Me.TargetIDs = New List(Of Integer)
        End Sub

        ''' <summary>
        ''' Gives the same state as the overload with hasImage when that argument is left at its
        ''' default of False.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal childrenCount As Integer, ByVal itemsCount As Integer)
            Me.ID = id
            Me.Name = name
            Me.ChildrenCount = childrenCount
            Me.ItemsCount = itemsCount
            Me.ParentID = -1
            Me.Items = New List(Of CategoryItem)
            Me.FullPathNames = New List(Of String)
            Me.TargetIDs = New List(Of Integer)
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal childrenCount As Integer, ByVal itemsCount As Integer, ByVal fullCategoryIDsPath As String)
            Me.ID = id
            Me.Name = name
            Me.ChildrenCount = childrenCount
            Me.ItemsCount = itemsCount
            Me.FullCategoryIDsPath = fullCategoryIDsPath
            Me.ParentID = -1
            Me.Items = New List(Of CategoryItem)
            Me.FullPathNames = New List(Of String)
            Me.TargetIDs = New List(Of Integer)
        End Sub

        ''' <summary>
        ''' Told apart from the other five-argument overloads by a String in third place, the key,
        ''' with both counts after it.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal key As String, ByVal name As String, ByVal childrenCount As Integer, ByVal itemsCount As Integer)
            Me.ID = id
            Me.Key = key
            Me.Name = name
            Me.ChildrenCount = childrenCount
            Me.ItemsCount = itemsCount
            Me.ParentID = -1
            Me.Items = New List(Of CategoryItem)
            Me.FullPathNames = New List(Of String)
            Me.TargetIDs = New List(Of Integer)
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal childrenCount As Integer, ByVal itemsCount As Integer, Optional ByVal hasImage As Boolean = False)
            Me.ID = id
            Me.Name = name
            Me.ChildrenCount = childrenCount
            Me.ItemsCount = itemsCount
            Me.HasImage = hasImage
            Me.ParentID = -1
            Me.Items = New List(Of CategoryItem)
            Me.FullPathNames = New List(Of String)
            Me.TargetIDs = New List(Of Integer)
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal childrenCount As Integer, ByVal itemsCount As Integer, ByVal fullCategoryIDsPath As String, ByVal description As String, ByVal SEO As Seo.SeoObject, Optional ByVal hasImage As Boolean = False)
            Me.ID = id
            Me.Name = name
            Me.ChildrenCount = childrenCount
            Me.ItemsCount = itemsCount
            Me.HasImage = hasImage
            Me.FullCategoryIDsPath = fullCategoryIDsPath
            Me.ParentID = -1
            Me.Items = New List(Of CategoryItem)
            Me.Description = description
            Me.FullPathNames = New List(Of String)
            ' Me is needed because the parameter SEO hides the property of the same name inside
            ' this constructor.
            Me.SEO = SEO
            Me.TargetIDs = New List(Of Integer)
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal childrenCount As Integer, ByVal ssd As String)
            Me.ID = id
            Me.Name = name
            Me.ChildrenCount = childrenCount
            Me.SSD = ssd
            Me.ParentID = -1
            Me.Items = New List(Of CategoryItem)
            Me.FullPathNames = New List(Of String)
            Me.TargetIDs = New List(Of Integer)
        End Sub

        ''' <summary>
        ''' Keyed by string instead of ID, so ID stays 0; otherwise it fills the same fields as the
        ''' overload above.
        ''' </summary>
        Public Sub New(ByVal key As String, ByVal name As String, ByVal childrenCount As Integer, ByVal ssd As String)
            Me.Key = key
            Me.Name = name
            Me.ChildrenCount = childrenCount
            Me.SSD = ssd
            Me.ParentID = -1
            Me.Items = New List(Of CategoryItem)
            Me.FullPathNames = New List(Of String)
            Me.TargetIDs = New List(Of Integer)
        End Sub

        ''' <summary>
        ''' No member is 0, so a field of this type left at its default holds none of the named
        ''' values.
        ''' </summary>
        Public Enum TargetPlatform
            Everywhere = 1
            B2B = 2
            B2C = 3
        End Enum
    End Class
End Namespace
