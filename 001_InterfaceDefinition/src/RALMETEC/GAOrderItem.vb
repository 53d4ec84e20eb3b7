Namespace RALMETEC
    ''' <summary>
    ''' Public class in RALMETEC that declares no members at all.
    ''' </summary>
    Public Class GAOrderItem
    End Class
End Namespace
