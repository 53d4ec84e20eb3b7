Namespace Entities
    ''' <summary>
    ''' An empty class; it declares nothing beyond its own name and type.
    ''' </summary>
    Public Class CarouselActions
    End Class
End Namespace
