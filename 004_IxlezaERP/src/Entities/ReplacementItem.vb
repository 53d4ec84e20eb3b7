Namespace Entities
    ''' <summary>
    ''' Declares no members, so an instance carries neither state nor behavior.
    ''' </summary>
    Public Class ReplacementItem
    End Class
End Namespace
