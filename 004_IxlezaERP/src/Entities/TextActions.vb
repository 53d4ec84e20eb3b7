Namespace Entities
    ''' <summary>
    ''' Declares nothing in its body, so instances hold no data and no behavior.
    ''' </summary>
    Public Class TextActions
    End Class
End Namespace
