Namespace Enums
    ''' <summary>
    ''' Enum whose sole member, _NA, is given the value -1.
    ''' </summary>
    Public Enum PageType
        _NA = -1
    End Enum
End Namespace
