Namespace RALMETEC
    ''' <summary>
    ''' Public class in the RALMETEC namespace with no members declared.
    ''' </summary>
    Public Class BearingItemSelection
    End Class
End Namespace
