Namespace Enums
    ''' <summary>
    ''' Enum with one member, StartsWith, which has the value 1.
    ''' </summary>
    Public Enum SearchModeTextPosition
        StartsWith = 1
    End Enum
End Namespace
