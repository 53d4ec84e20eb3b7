Namespace Enums
    ''' <summary>
    ''' Enum declaring only _NA, with the value -1, in Enums.
    ''' </summary>
    Public Enum RegisteredClientType
        _NA = -1
    End Enum
End Namespace
