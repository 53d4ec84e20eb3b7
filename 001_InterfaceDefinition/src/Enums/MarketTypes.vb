Namespace Enums
    ''' <summary>
    ''' Enum declaring just _NA, with the value -1, in Enums.
    ''' </summary>
    Public Enum MarketTypes
        _NA = -1
    End Enum
End Namespace
