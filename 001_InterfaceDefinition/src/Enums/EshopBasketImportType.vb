Namespace Enums
    ''' <summary>
    ''' Line formats of a basket import: the separator, then the columns of one line.
    ''' </summary>
    Public Enum EshopBasketImportType
        Semicolon_CodeAmount = 1
        Semicolon_CodeManufacturerAmount = 2
        Tabulator_CodeAmount = 3
        Semicolon_IndexPrefixAmount = 4
        Semicolon_EANAmount = 5
    End Enum
End Namespace
