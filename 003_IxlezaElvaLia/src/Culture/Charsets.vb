Namespace Culture

    ''' <summary>
    ''' definování používaných setů znaků
    ''' </summary>
    Public Enum Charsets
        ''' <summary>
        ''' Cyrillic is implicitly 1, so keep the existing members in order.
        ''' </summary>
        Latin = 0
        Cyrillic
        Ansi = Latin
        Unicode = Cyrillic
    End Enum

End Namespace
