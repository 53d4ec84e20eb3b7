Namespace Entities.Laximo
    ''' <summary>
    ''' An empty class; no member of any kind is declared in it.
    ''' </summary>
    Public Class AftermarketAliases
    End Class
End Namespace
