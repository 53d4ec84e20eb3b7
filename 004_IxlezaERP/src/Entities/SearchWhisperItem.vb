Namespace Entities
    ''' <summary>
    ''' An empty class: it defines no fields, properties or methods at all.
    ''' </summary>
    Public Class SearchWhisperItem
    End Class
End Namespace
