Namespace Users.Access

    ''' <summary>
    ''' Access rights checked by ID (UZIVATELE_Opravneni.ID_Opravneni) through
    ''' Controler.OveritOpravneni.
    ''' </summary>
    Public Enum AccessRightsList As Integer
        Doklady_Pokladna_Hlavicka_Odstranit = 2001
    End Enum

End Namespace
