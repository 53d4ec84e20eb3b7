Namespace Produkty.Enums
    ''' <summary>
    ''' Enum in Produkty.Enums whose single member, _NA, has value -1.
    ''' </summary>
    Public Enum UrovenSkladu
        _NA = -1
    End Enum
End Namespace
