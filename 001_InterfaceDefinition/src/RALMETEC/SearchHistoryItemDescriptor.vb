Namespace RALMETEC
    ''' <summary>
    ''' Public class in RALMETEC that declares no members at all.
    ''' </summary>
    Public Class SearchHistoryItemDescriptor
    End Class
End Namespace
