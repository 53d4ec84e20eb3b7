Namespace Enums
    ''' <summary>
    ''' Enum with a single member, Running, which has the value 1.
    ''' </summary>
    Public Enum EshopMode
        Running = 1
    End Enum
End Namespace
