Namespace Marketing.Promotions
''' <summary>
''' Stav ověření slevového kódu
''' </summary>
Public Enum PromotionCodeStatuses
    ''' <summary>
    ''' Valid is 0, the enum's default, so an unset status reads as Valid rather than _na.
    ''' </summary>
    _na = -1
    Valid = 0
    ValidNotApplicable = 1
    CodeInvalid = 2
    CodeNotFound = 3
End Enum
End Namespace
