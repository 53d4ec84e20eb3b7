Namespace Enums
    ''' <summary>
    ''' Enum with a single member, _NA, whose value is -1.
    ''' </summary>
    Public Enum PriceType
        _NA = -1
    End Enum
End Namespace
