Namespace Enums
    ''' <summary>
    ''' Enum whose single member, _NA, carries the value -1.
    ''' </summary>
    Public Enum DocumentTypes
        _NA = -1
    End Enum
End Namespace
