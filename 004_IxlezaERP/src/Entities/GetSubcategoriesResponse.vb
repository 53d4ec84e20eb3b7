' Pairs two rendered HTML fragments, the item list and the shortcuts, which the only constructor
' requires together.
Namespace Entities
<Serializable>
Public Class GetSubcategoriesResponse

#Region "Properties"

    Public Property ItemsHTMLContent() As String
    Public Property ShortcutsHTMLContent() As String

#End Region

#Region "Constructors"

    Public Sub New(ByVal itemsHTMLContent As String, ByVal shortcutsHTMLContent As String)
        Me.ItemsHTMLContent = itemsHTMLContent
        Me.ShortcutsHTMLContent = shortcutsHTMLContent
    End Sub

#End Region

End Class
End Namespace
