' Represents one navigation menu entry that can nest further entries in a tree through Children.
' Every constructor sets ID, Name, URL and OrderNumber, starts an empty Children list and sets
' IsLinkNoFollow to False. The constructors differ only in which of CssClass, AlternativeName,
' MainMenuModule, ItemsCount, IsTargetBlank and IsSelected they also accept. ItemsCount is set to
' -1 wherever no count is passed.
Namespace Entities
Public Class MenuItem
    Public Property ID As Integer
    Public Property Name As String
    Public Property AlternativeName As String
    Public Property URL As String
    Public Property CssClass As String
    Public Property IsSelected As Boolean
    Public Property OrderNumber As Integer
    Public Property MainMenuModule As Menu.MainMenuModules
    Public Property ItemsCount As Integer
    Public Property IsTargetBlank As Boolean
    Public Property IsLinkNoFollow As Boolean
    ''' <summary>
    ''' Returns True only when Children is not Nothing and holds at least one item. Children has a
    ''' public setter, so it can be replaced with Nothing after construction, and this check allows
    ''' for that.
    ''' </summary>
    Public ReadOnly Property HasChildren As Boolean
        Get
            If Children IsNot Nothing Then
                If Children.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Get
    End Property

    Public Property Children As List(Of MenuItem)

    Public Sub New(id As Integer, name As String, url As String, orderNumber As Integer)
        Me.ID = id
        Me.Name = name
        Me.URL = url
        Me.OrderNumber = orderNumber
        Me.ItemsCount = -1
        Me.IsSelected = False
        Me.IsTargetBlank = False
        Me.IsLinkNoFollow = False
        Children = New List(Of MenuItem)
    End Sub

    ''' <summary>
    ''' Only this overload and the next one set MainMenuModule. The others leave it at the enum's
    ''' default value 0.
    ''' </summary>
    Public Sub New(id As Integer, name As String, mainMenuModule As Menu.MainMenuModules, url As String, orderNumber As Integer)
        Me.ID = id
        Me.Name = name
        Me.MainMenuModule = mainMenuModule
        Me.URL = url
        Me.OrderNumber = orderNumber
        Me.ItemsCount = -1
        Me.IsSelected = False
        Me.IsTargetBlank = False
        Me.IsLinkNoFollow = False
        Children = New List(Of MenuItem)
    End Sub

    Public Sub New(id As Integer, name As String, mainMenuModule As Menu.MainMenuModules, url As String, orderNumber As Integer, isTargetBlank As Boolean)
        Me.ID = id
        Me.Name = name
        Me.MainMenuModule = mainMenuModule
        Me.URL = url
        Me.OrderNumber = orderNumber
        Me.ItemsCount = -1
        Me.IsSelected = False
        Me.IsTargetBlank = isTargetBlank
        Me.IsLinkNoFollow = False
        Children = New List(Of MenuItem)
    End Sub

    ''' <summary>
    ''' Differs from the (id, name, url, cssClass, orderNumber) overload only in argument order. VB
    ''' chooses between them by whether the fourth argument is an Integer or a String.
    ''' </summary>
    Public Sub New(id As Integer, name As String, url As String, orderNumber As Integer, cssClass As String)
        Me.ID = id
        Me.Name = name
        Me.URL = url
        Me.OrderNumber = orderNumber
        Me.ItemsCount = -1
        Me.IsSelected = False
        Me.IsTargetBlank = False
        Me.CssClass = cssClass
        Me.IsLinkNoFollow = False
        Children = New List(Of MenuItem)
    End Sub

    ''' <summary>
    ''' Only overload that fills AlternativeName; every other constructor leaves it Nothing.
    ''' </summary>
    Public Sub New(id As Integer, name As String, alternativeName As String, url As String, orderNumber As Integer, cssClass As String)
        Me.ID = id
        Me.Name = name
        Me.AlternativeName = alternativeName
        Me.URL = url
        Me.OrderNumber = orderNumber
        Me.ItemsCount = -1
        Me.IsSelected = False
        Me.IsTargetBlank = False
        Me.CssClass = cssClass
        Me.IsLinkNoFollow = False
        Children = New List(Of MenuItem)
    End Sub

    ''' <summary>
    ''' An Integer fifth argument selects this overload and goes into ItemsCount. A String fifth
    ''' argument selects the cssClass overload instead.
    ''' </summary>
    Public Sub New(id As Integer, name As String, url As String, orderNumber As Integer, itemsCount As Integer)
        Me.ID = id
        Me.Name = name
        Me.URL = url
        Me.OrderNumber = orderNumber
        Me.ItemsCount = itemsCount
        Me.IsSelected = False
        Me.IsTargetBlank = False
        Me.IsLinkNoFollow = False
        Children = New List(Of MenuItem)
    End Sub

    Public Sub New(id As Integer, name As String, url As String, orderNumber As Integer, itemsCount As Integer, cssClass As String)
        Me.ID = id
        Me.Name = name
        Me.URL = url
        Me.OrderNumber = orderNumber
        Me.ItemsCount = itemsCount
        Me.IsSelected = False
        Me.IsTargetBlank = False
        Me.CssClass = cssClass
        Me.IsLinkNoFollow = False
        Children = New List(Of MenuItem)
    End Sub

    ''' <summary>
    ''' IsTargetBlank is not assigned here and keeps its Boolean default of False, the same value
    ''' the other overloads set explicitly.
    ''' </summary>
    Public Sub New(id As Integer, name As String, url As String, cssClass As String, orderNumber As Integer)
        Me.ID = id
        Me.Name = name
        Me.URL = url
        Me.CssClass = cssClass
        Me.IsSelected = False
        Me.OrderNumber = orderNumber
        Me.ItemsCount = -1
        Me.IsLinkNoFollow = False
        Children = New List(Of MenuItem)
    End Sub

    ''' <summary>
    ''' Only overload that takes IsSelected, so a caller can mark an entry as selected when building
    ''' it instead of setting the property afterwards.
    ''' </summary>
    Public Sub New(id As Integer, name As String, url As String, cssClass As String, isSelected As Boolean, orderNumber As Integer)
        Me.ID = id
        Me.Name = name
        Me.URL = url
        Me.CssClass = cssClass
        Me.IsSelected = isSelected
        Me.IsTargetBlank = False
        Me.OrderNumber = orderNumber
        Me.ItemsCount = -1
        Me.IsLinkNoFollow = False
        Children = New List(Of MenuItem)
    End Sub
End Class
End Namespace
