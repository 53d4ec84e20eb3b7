Namespace Marketing.Promotions
''' <summary>
''' Aktuální stav akce
''' </summary>
Public Enum StavAkce
    ''' <summary>
    ''' Nedefinováno
    ''' </summary>
    _NA = -1
    ''' <summary>
    ''' Povolená
    ''' </summary>
    Povoleno = 1
    ''' <summary>
    ''' Zakázaná
    ''' </summary>
    Zakazano = 2

End Enum
End Namespace
