Namespace Entities
    ''' <summary>
    ''' Declares no members; creating one yields an object without any data.
    ''' </summary>
    Public Class StateItem
    End Class
End Namespace
