Namespace Entities
    ''' <summary>
    ''' An empty class; no member is declared, so it carries no state.
    ''' </summary>
    Public Class Turnover
    End Class
End Namespace
