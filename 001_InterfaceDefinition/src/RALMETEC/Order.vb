Namespace RALMETEC
    ''' <summary>
    ''' Public class in the RALMETEC namespace holding no members of its own.
    ''' </summary>
    Public Class Order
    End Class
End Namespace
