Namespace Marketing.Enums
    ''' <summary>
    ''' Enum in Marketing.Enums with a single member, _NA, set to -1.
    ''' </summary>
    Public Enum SpecItemReservationStatus
        _NA = -1
    End Enum
End Namespace
