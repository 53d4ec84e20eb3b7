Namespace Enums
    ''' <summary>
    ''' Enum whose single member, _NA, has the value -1.
    ''' </summary>
    Public Enum ShipToAdress
        _NA = -1
    End Enum
End Namespace
