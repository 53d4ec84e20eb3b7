''' <summary>
''' Enumeration whose only member, _NA, has the value -1.
''' </summary>
Public Enum AudaconProduct
    _NA = -1
End Enum
