Namespace RALMETEC.ZpetneListy.Enums
    ''' <summary>
    ''' Enum in RALMETEC.ZpetneListy.Enums whose one member, None, equals 0.
    ''' </summary>
    Public Enum Rights
        None = 0
    End Enum
End Namespace
