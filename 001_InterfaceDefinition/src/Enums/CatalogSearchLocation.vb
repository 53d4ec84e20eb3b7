Namespace Enums
    ''' <summary>
    ''' Enum with a single member, _NA, set to the value -1.
    ''' </summary>
    Public Enum CatalogSearchLocation
        _NA = -1
    End Enum
End Namespace
