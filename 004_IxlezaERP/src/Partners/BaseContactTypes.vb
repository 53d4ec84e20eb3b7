Namespace Partners
''' <summary>
''' Základní typy kontaktů
''' </summary>
Public Enum BaseContactTypes
    ''' <summary>
    ''' Other (-1) stands for any type outside these five. Value 425 and the default 0 have no
    ''' member.
    ''' </summary>
    Other = -1
    Phone = 421
    Fax = 422
    Mobil = 423
    Email = 424
    WebAddress = 426
End Enum
End Namespace
