Namespace DeliveryTerms.Enums
    ''' <summary>
    ''' Enum in DeliveryTerms.Enums whose one member, _NA, equals -1.
    ''' </summary>
    Public Enum DeliveryTimeTypes
        _NA = -1
    End Enum
End Namespace
