' Wraps an ordered breadcrumb item list that starts empty, not Nothing.
Namespace Entities
    Public Class Breadcrumbs
        Public Property Items As New List(Of BreadcrumbItem)
    End Class
End Namespace
