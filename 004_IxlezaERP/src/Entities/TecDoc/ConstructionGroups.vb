' Holds construction group entries and a separate list of shortcuts, both starting empty. Each
' item carries an ID, a name and a HasChildren flag, while shortcuts carry only an ID and a name.
Namespace Entities.TecDoc
Public Class ConstructionGroups

    Public Property Items As List(Of ConstructionGroupItem)
    Public Property Shortcuts As List(Of ConstructionGroupShortcut)

    Public Sub New()
        Items = New List(Of ConstructionGroupItem)
        Shortcuts = New List(Of ConstructionGroupShortcut)
    End Sub

End Class

Public Class ConstructionGroupItem
    Public Property ID As Long
    Public Property Name As String
    ''' <summary>
    ''' Only a flag; this type holds no child list of its own.
    ''' </summary>
    Public Property HasChildren As Boolean

    Public Sub New(id As Long, name As String, hasChildren As Boolean)
        Me.ID = id
        Me.Name = name
        Me.HasChildren = hasChildren
    End Sub
End Class

Public Class ConstructionGroupShortcut
    Public Property ID As Long
    Public Property Name As String

    Public Sub New(id As Long, name As String)
        Me.ID = id
        Me.Name = name
    End Sub
End Class
End Namespace
