Namespace RALMETEC
    ''' <summary>
    ''' Public class in the RALMETEC namespace with no members declared.
    ''' </summary>
    Public Class EnhancedInfo_SPZ_List
    End Class
End Namespace
