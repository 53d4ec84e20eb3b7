Namespace Enums
    ''' <summary>
    ''' Catalogue (TecDoc) language that a shop language is shown in.
    ''' </summary>
    Public Enum TecDocLanguages
        cs = 1
        pl = 2
        en = 3
        de = 4
        nl = 5
        hu = 6
        ru = 7
        et = 8
        lv = 9
        lt = 10
    End Enum
End Namespace
