Namespace RALMETEC
    ''' <summary>
    ''' Enum in RALMETEC whose single member, _NA, has the value -1.
    ''' </summary>
    Public Enum SearchHistoryType
        _NA = -1
    End Enum
End Namespace
