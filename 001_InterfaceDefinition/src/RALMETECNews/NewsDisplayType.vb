Namespace RALMETECNews
    ''' <summary>
    ''' Enum in RALMETECNews whose single member, _NA, has the value -1.
    ''' </summary>
    Public Enum NewsDisplayType
        _NA = -1
    End Enum
End Namespace
