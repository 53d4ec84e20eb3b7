Namespace Entities
    ''' <summary>
    ''' Pairs a link URL with its display text; both start as Nothing.
    ''' </summary>
    Public Class BreadcrumbItem
        Public Property URL As String
        Public Property Text As String
    End Class
End Namespace
