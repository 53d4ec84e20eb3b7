Namespace Entities
    ''' <summary>
    ''' An empty class: no properties, fields or methods are declared here.
    ''' </summary>
    Public Class DeliveryNoteSearchWhispers
    End Class
End Namespace
