Namespace Entities
    ''' <summary>
    ''' Declares no members, so an instance carries no data or behavior.
    ''' </summary>
    Public Class Branches
    End Class
End Namespace
