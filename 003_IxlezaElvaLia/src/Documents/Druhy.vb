' Lists document kinds under fixed numeric codes, which are explicit and scattered from 1 to
' 178999; NA_ = -1 stands for no kind.
Namespace Documents
    Public Enum Druhy
        NA_ = -1
        Faktura = 1
        Faktura_Zalohova = 14
        Faktura_Za_Body = 16
        Zapocet = 15551
        Paragon = 6
        Dobropis = 8
        DodaciList = 15
        Smlouva = 15555
        Factoring = 15559
        BalikPohledavek = 15561

        Vyuctovani_BankPoplatky = 17711
        InterniDoklad = 19901
        Banka_TerminovanyDepozit = 19902

        Vyuctovani_VymahaniPohledavek = 178999
    End Enum
End Namespace
