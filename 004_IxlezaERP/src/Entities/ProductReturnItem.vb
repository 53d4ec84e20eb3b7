Namespace Entities
    ''' <summary>
    ''' An empty class; nothing is declared between its opening and closing lines.
    ''' </summary>
    Public Class ProductReturnItem
    End Class
End Namespace
