Namespace Catalogs.TecDOC
''' <summary>
''' A node in a tree owned by a CustomTree. Child nodes are keyed by integer in SortedList order.
''' Its TecDoc ID list also collects every ID added to any of its descendants through AddTecDocID.
''' </summary>
Public Class CustomTreeNode

#Region "Public properties"

#End Region

#Region "Private properties"
    Private iID As Integer = -1
    Private iName As String = ""
    Private iOwner As CustomTree = Nothing
    Private iParent As CustomTreeNode = Nothing
    Private iNodes As New SortedList(Of Integer, CustomTreeNode)
    ''' <summary>
    ''' Kept free of duplicates by AddTecDocID. Hidden compares these IDs against the owner's list.
    ''' </summary>
    Private iTecDocIDs As New List(Of Integer)
#End Region

#Region "Public properties"
    ''' <summary>
    ''' Counts parent hops up to the root: a root node is 0, its child 1 and a grandchild 2. The
    ''' chain is walked again on every read.
    ''' </summary>
    Public ReadOnly Property Level As Integer
        Get
            Dim iRet As Integer = 0
            Dim iCurNode = Me
            While iCurNode.Parent IsNot Nothing
                iRet += 1
                iCurNode = iCurNode.Parent
            End While
            Return iRet
        End Get
    End Property

    Public ReadOnly Property ID As Integer
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return iName
        End Get
    End Property

    Public ReadOnly Property Owner As CustomTree
        Get
            Return iOwner
        End Get
    End Property

    Public ReadOnly Property Parent As CustomTreeNode
        Get
            Return iParent
        End Get
    End Property

    ''' <summary>
    ''' A root node has no parent and reports -1, the same value a TecDocTreeNode uses by default
    ''' for IDParent.
    ''' </summary>
    Public ReadOnly Property IDParent As Integer
        Get
            If Me.Parent IsNot Nothing Then
                Return Me.Parent.ID
            Else
                Return -1
            End If
        End Get
    End Property

    Public ReadOnly Property Nodes As SortedList(Of Integer, CustomTreeNode)
        Get
            Return iNodes
        End Get
    End Property

    Public ReadOnly Property TecdocIDs As List(Of Integer)
        Get
            Return iTecDocIDs
        End Get
    End Property

    ''' <summary>
    ''' Adds the ID only if it is absent, then recurses into the parent, so each ancestor holds the
    ''' union of its descendants' IDs. Adding 7 to a level-2 node puts 7 on that node, its parent
    ''' and the root. The parent call runs even when the ID was already present, so the walk always
    ''' reaches the root.
    ''' </summary>
    Public Sub AddTecDocID(ID As Integer)
        If iTecDocIDs.Contains(ID) = False Then
            iTecDocIDs.Add(ID)
        End If
        If Me.Parent IsNot Nothing Then Me.Parent.AddTecDocID(ID)
    End Sub

    ''' <summary>
    ''' The node is hidden unless at least one of its IDs appears in Owner.TecDocIDs. A node with no
    ''' IDs is always hidden, and Owner must be set. For node {3,5} and owner {5,9}, 5 matches, so
    ''' the node is not hidden. Because IDs propagate upward, a parent is visible whenever any
    ''' descendant is.
    ''' </summary>
    Public ReadOnly Property Hidden As Boolean
        Get
            Dim Visible As Boolean = False
            For Each item In iTecDocIDs
                If Owner.TecDocIDs.Contains(item) Then
                    Visible = True
                    Exit For
                End If
            Next
            If Visible = True Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Only stores the links. The node is not added to the parent's Nodes here, so the caller has
    ''' to insert it to make it reachable.
    ''' </summary>
    Public Sub New(Owner As CustomTree, Parent As CustomTreeNode, ID As Integer, Name As String)
        iOwner = Owner
        iParent = Parent
        iID = ID
        iName = Name
    End Sub
#End Region

End Class

''' <summary>
''' A flat entry with its own TecDoc IDs, linked to an owner but to no parent node.
''' </summary>
Public Class CustomTreeShortcut

#Region "Private properties"
    Private iID As Integer = -1
    Private iName As String = ""
    Private iOwner As CustomTree = Nothing
    Private iImage As Object = Nothing
    Private iDescription As String = ""
    Private iTecDocIDs As New List(Of Integer)
#End Region

#Region "Public properties"
    Public ReadOnly Property ID As Integer
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return iName
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return iDescription
        End Get
    End Property

    Public ReadOnly Property Owner As CustomTree
        Get
            Return iOwner
        End Get
    End Property

    Public ReadOnly Property Image As Object
        Get
            Return iImage
        End Get
    End Property

    Public ReadOnly Property TecdocIDs As List(Of Integer)
        Get
            Return iTecDocIDs
        End Get
    End Property

    ''' <summary>
    ''' Unlike the node version, this adds no IDs anywhere else.
    ''' </summary>
    Public Sub AddTecDocID(ID As Integer)
        If iTecDocIDs.Contains(ID) = False Then
            iTecDocIDs.Add(ID)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as CustomTreeNode.Hidden: hidden unless one of its IDs is in the owner's list.
    ''' </summary>
    Public ReadOnly Property Hidden As Boolean
        Get
            Dim Visible As Boolean = False
            For Each item In iTecDocIDs
                If Owner.TecDocIDs.Contains(item) Then
                    Visible = True
                    Exit For
                End If
            Next
            If Visible = True Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
#End Region

#Region "Constructors"
    Public Sub New(Owner As CustomTree, ID As Integer, Name As String, Description As String, Image As Object)
        iOwner = Owner
        iID = ID
        iName = Name
        iDescription = Description
        iImage = Image
    End Sub
#End Region

End Class

''' <summary>
''' Holds the root nodes, the shortcuts and the TecDoc ID list that every node's and shortcut's
''' Hidden check reads through Owner.
''' </summary>
Public Class CustomTree
    Implements IDisposable

#Region "Private properties"
    Private iNodes As New SortedList(Of Integer, CustomTreeNode)
    Private iShortcuts As New SortedList(Of Integer, CustomTreeShortcut)
    Private iTecDocIDs As New List(Of Integer)
    Private iIDProfile As Integer = -1
    Private iIDEngine As Integer = -1

#End Region

#Region "Public properties"
    Public ReadOnly Property Nodes As SortedList(Of Integer, CustomTreeNode)
        Get
            Return iNodes
        End Get
    End Property

    Public ReadOnly Property Shortcuts As SortedList(Of Integer, CustomTreeShortcut)
        Get
            Return iShortcuts
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list of every node in the tree, adding each root before its subtree. It is
    ''' keyed by node ID, so the result is in ID order, not tree order. A repeated ID anywhere in
    ''' the tree makes SortedList.Add throw ArgumentException.
    ''' </summary>
    Public ReadOnly Property NodesAll As SortedList(Of Integer, CustomTreeNode)
        Get
            Dim iRetList As New SortedList(Of Integer, CustomTreeNode)
            For Each xNode In iNodes.Values
                iRetList.Add(xNode.ID, xNode)
                TraverseNodes(xNode, iRetList)
            Next
            Return iRetList
        End Get
    End Property

    ''' <summary>
    ''' Recursion depth equals the depth of the subtree.
    ''' </summary>
    Private Sub TraverseNodes(Node As CustomTreeNode, List As SortedList(Of Integer, CustomTreeNode))
        For Each xSubNode In Node.Nodes.Values
            List.Add(xSubNode.ID, xSubNode)
            TraverseNodes(xSubNode, List)
        Next
    End Sub

    ''' <summary>
    ''' Hidden reads this property on every call, so assigning a new list changes visibility at once
    ''' for all nodes and shortcuts.
    ''' </summary>
    Public Property TecDocIDs As List(Of Integer)
        Get
            Return iTecDocIDs
        End Get
        Set(value As List(Of Integer))
            iTecDocIDs = value
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New(ProfileID As Integer, EngineID As Integer)
        iIDProfile = ProfileID
        iIDEngine = EngineID
    End Sub
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' The first call clears the root nodes and the TecDoc ID list. Later calls change nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            iNodes.Clear()
            ' This clears the list object itself, which is whichever list was last assigned
            ' through the TecDocIDs setter.
            TecDocIDs.Clear()
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class


End Namespace
