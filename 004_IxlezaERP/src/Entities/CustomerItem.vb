Namespace Entities
    ''' <summary>
    ''' Declares no fields or methods; an instance holds no data at all.
    ''' </summary>
    Public Class CustomerItem
    End Class
End Namespace
