Namespace Entities
    ''' <summary>
    ''' An empty class with no fields, properties or methods of its own.
    ''' </summary>
    Public Class TextActionItem
    End Class
End Namespace
