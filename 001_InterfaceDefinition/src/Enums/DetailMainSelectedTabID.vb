Namespace Enums
    ''' <summary>
    ''' Enum with one member, Description, which has the value 1.
    ''' </summary>
    Public Enum DetailMainSelectedTabID
        Description = 1
    End Enum
End Namespace
