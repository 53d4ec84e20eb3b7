Namespace RALMETECNews
    ''' <summary>
    ''' Enum in RALMETECNews with one member, _NA, set to -1.
    ''' </summary>
    Public Enum NewsItemType
        _NA = -1
    End Enum
End Namespace
