' A node of a menu tree that keeps its parent twice, as the number ParentID and as the object
' ParentItem, and its descendants in the Children list, so the tree can be walked both up and
' down. The class never links these on its own: code that builds the tree must set ParentItem, add
' the item to that parent's Children itself and keep ParentID equal to the parent's ID.
Namespace Entities
    Public Class MenuItemV9
        ''' <summary>
        ''' ID
        ''' </summary>
        Public Property ID As Integer
        ''' <summary>
        ''' ID rodiče
        ''' </summary>
        Public Property ParentID As Integer
        ''' <summary>
        ''' Rodič, pokud tedy není položka první
        ''' </summary>
        Public Property ParentItem As MenuItemV9
        ''' <summary>
        ''' Název
        ''' </summary>
        Public Property Title As String
        ''' <summary>
        ''' ID jazyka
        ''' </summary>
        Public Property LanguageID As Integer
        ''' <summary>
        ''' ID větve
        ''' </summary>
        Public Property BranchID As Integer
        ''' <summary>
        ''' Typ položky
        ''' </summary>
        Public Property MenuItemType As MenuItemTypes
        ''' <summary>
        ''' Typ položky v menu
        ''' </summary>
        Public Enum MenuItemTypes
            ''' <summary>
            ''' _NA = -1 marks that no type is chosen, and each member carries its label in a
            ''' Description attribute; the values 1 to 10 are written out, so moving members around
            ''' does not change the stored numbers.
            ''' </summary>
            <ComponentModel.Description("Nevybráno")> _NA = -1
            <ComponentModel.Description("Page")> Page = 1
            <ComponentModel.Description("Link")> Link = 2
            <ComponentModel.Description("TecDoc personal")> TecDocPersonal = 3
            <ComponentModel.Description("TecDoc Commercial")> TecDocCommercial = 4
            <ComponentModel.Description("Laximo")> Laximo = 5
            <ComponentModel.Description("ACI Embedded")> AciEmbedded = 6
            <ComponentModel.Description("Universal parts")> UniversalParts = 7
            <ComponentModel.Description("Sale")> Sale = 8
            <ComponentModel.Description("Service data")> ServiceData = 9
            <ComponentModel.Description("Levam")> Levam = 10
        End Enum
        ''' <summary>
        ''' Potomci
        ''' </summary>
        Public Property Children As List(Of MenuItemV9)
        ''' <summary>
        ''' Url položky
        ''' </summary>
        Public Property Url As String
        ''' <summary>
        ''' Počet článků položky
        ''' </summary>
        Public Property NumberOfPages As Integer

        ''' <summary>
        ''' Leaves every property at its default: Children, Url and ParentItem are Nothing, and
        ''' MenuItemType is 0, which is neither _NA nor any other member of MenuItemTypes.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Children stays Nothing here, so code that loops over Children must check for Nothing or
        ''' use the overload below; no constructor sets NumberOfPages, so it stays 0.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal parentID As Integer, ByVal parentItem As MenuItemV9, ByVal title As String, ByVal languageID As Integer, ByVal branchID As Integer, ByVal menuItemType As MenuItemTypes, ByVal url As String)
            Me.ID = id
            Me.ParentID = parentID
            Me.ParentItem = parentItem
            Me.Title = title
            Me.LanguageID = languageID
            Me.BranchID = branchID
            Me.MenuItemType = menuItemType
            Me.Url = url
        End Sub

        ''' <summary>
        ''' Keeps a reference to the caller's list rather than a copy, so later changes to that list
        ''' show up in this item's Children.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal parentID As Integer, ByVal parentItem As MenuItemV9, ByVal title As String, ByVal languageID As Integer, ByVal branchID As Integer, ByVal menuItemType As MenuItemTypes, ByVal url As String, ByVal children As List(Of MenuItemV9))
            Me.ID = id
            Me.ParentID = parentID
            Me.ParentItem = parentItem
            Me.Title = title
            Me.LanguageID = languageID
            Me.BranchID = branchID
            Me.MenuItemType = menuItemType
            Me.Url = url
            Me.Children = children
        End Sub
    End Class
End Namespace
