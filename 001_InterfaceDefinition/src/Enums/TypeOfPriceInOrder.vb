Namespace Enums
    ''' <summary>
    ''' Enum with a single member, ChildPrice, which has the value 1.
    ''' </summary>
    Public Enum TypeOfPriceInOrder
        ChildPrice = 1
    End Enum
End Namespace
