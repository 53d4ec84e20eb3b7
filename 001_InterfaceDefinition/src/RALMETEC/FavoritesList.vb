Namespace RALMETEC
    ''' <summary>
    ''' Public class in RALMETEC with no members of its own.
    ''' </summary>
    Public Class FavoritesList
    End Class
End Namespace
