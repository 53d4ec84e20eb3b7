' Declares two integer code sets: option values for updating statistics, and identifiers for
' database tables grouped in numbered blocks with gaps between groups.
Namespace Database
Public Enum UpdateStatisticsOptions
    _DEFAULT = 0
    _SAMPLED = 3
    _FULLSCAN = 5
End Enum
Public Enum TablesForValues
    ''' <summary>
    ''' _NA is the first member and has no initializer, so it is 0, the value an unassigned variable
    ''' of this enum holds.
    ''' </summary>
    _NA
    DOKLADY = 1
    DOKLADY_CustomInfo = 2
    DOKLADY_Polozky = 3
    DOKLADY_Polozky_CustomInfo = 4
    DOKLADY_Settings = 5
    SMLOUVY = 6
    DOKLADY_Prevody = 7
    DOKLADY_Prevody_Polozky = 8
    DOKLADY_Prijemky = 9
    DOKLADY_Prijemky_CustomInfo = 10

    PROVOZOVNY_CIS_Sklady = 20
    PROVOZOVNY_CIS_Strediska = 25
    PROVOZOVNY_CIS_Strediska_Settings = 26
    SYSTEM_Kontakty = 30
    Z_SYSTEM_GLOBAL_SETTING = 40

    SKLAD_Produkty = 50
    SKLAD_Produkty_CustomInfo = 51
End Enum
End Namespace
