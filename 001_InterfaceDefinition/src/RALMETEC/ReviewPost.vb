Namespace RALMETEC
    ''' <summary>
    ''' Public class in RALMETEC with no members of its own.
    ''' </summary>
    Public Class ReviewPost
    End Class
End Namespace
