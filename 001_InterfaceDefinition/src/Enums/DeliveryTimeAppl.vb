Namespace Enums
    ''' <summary>
    ''' Enum whose only member is _NA, with the value -1.
    ''' </summary>
    Public Enum DeliveryTimeAppl
        _NA = -1
    End Enum
End Namespace
