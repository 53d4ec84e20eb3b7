Namespace RALMETEC
    ''' <summary>
    ''' Public class in the RALMETEC namespace holding no members of its own.
    ''' </summary>
    Public Class DopravaCena
    End Class
End Namespace
