Namespace BusinessCases
    Public Enum TypVyberuStavu
        ''' <summary>
        ''' No member is 0; a default TypVyberuStavu matches no mode.
        ''' </summary>
        PouzePresnyStav = 1
        PrvniPred = 2
        PosledniPred = 3
        PrvniPo = 4
        PosledniPo = 5
    End Enum

    ''' <summary>
    ''' Many values are shared. For example, Vydejka, VydejkaPolozka and ObjednavkaOdberatelePolozka
    ''' are all 4, so a stored number cannot tell them apart, and in Select Case the first matching
    ''' Case wins.
    ''' </summary>
    Public Enum TypVazby
        ''' <summary>
        ''' Definuje puvod zakazky. Vazba pokud je zakazka zakladana na zaklade poptavky od odberatele.
        ''' </summary>
        PoptavkaOdberatele = 1
        PoptavkaOdberatelePolozka = 2
        ''' <summary>
        ''' Vazba, ktera definuje poptavku u dodavatele, ktera vznikla na zaklade poptavky od odberatele
        ''' </summary>
        PoptavkaDodavateli = 12
        PoptavkaDodavateliPolozka = 12
        NabidkaDodavatele = 13
        NabidkaDodavatelePolozka = 14
        NabidkaOdberateli = 2
        NabidkaOdberateliPolozka = 2
        ObjednavkaOdberatele = 3
        ObjednavkaOdberatelePolozka = 4
        ''' <summary>
        ''' ObjednavkaDodavateli is 14, the same value as NabidkaDodavatelePolozka and
        ''' ObjednavkaDodavateliPolozkaPrima.
        ''' </summary>
        ObjednavkaDodavateli = 14
        ObjednavkaDodavateliPolozkaPrima = 14
        ObjednavkaDodavateliPolozkaNeprima = 15 'objednavka se vytvari pro jinyho dodavatele kterej prodava druhej skladu  
        Prijemka = 17
        PrijemkaPolozka = 18
        ''' <summary>
        ''' Váže vydaný dodací list k zakázce. 
        ''' </summary>
        Vydejka = 4 'vypustit vse na vydanej DL
        VydejkaPolozka = 4 'na predelat jednolity zápis na vydanej DL
        PrijatyDodaciList = 15
        PrijatyDodaciListPolozka = 16
        PrijataFaktura = 16
        PrijataFakturaPolozka = 16
        ''' <summary>
        ''' Váže vydanou fakturu k zakázce. 
        ''' </summary>
        VydanaFaktura = 5
        VydanaFakturaPolozka = 6
        NakladovyList = 19
        Smlouva = 20
        ReklamaceOdberatele = 35
        ReklamaceDodavateli = 37
        VraceniOdberatelem = 36
        VraceniOdberatelemPolozka = 36
        VraceniDodavateli = 38
        VraceniDodavateliPolozka = 38
    End Enum

    ''' <summary>
    ''' The first ten members take 0 to 9 by position, as their summaries note, so inserting one
    ''' before Vyrizeno1 shifts those numbers and makes the summaries wrong. Vyrizeno1 (15) and
    ''' Vyrizeno2 (100) are distinct values.
    ''' </summary>
    Public Enum StavPripadu
        ''' <summary>
        ''' 0
        ''' </summary>
        Prazdny_obchodni_pripad
        ''' <summary>
        ''' 1
        ''' </summary>
        Vytvorit_poptavku_u_dodavatele
        ''' <summary>
        ''' 2
        ''' </summary>
        Ceka_se_na_nabidku_dodavatele
        ''' <summary>
        ''' 3
        ''' </summary>
        Vytvorit_nabidku_odberateli
        ''' <summary>
        ''' 4
        ''' </summary>
        Ceka_na_objednavku_odběratele
        ''' <summary>
        ''' 5
        ''' </summary>
        Vytvorit_objednavku_u_dodavatele
        ''' <summary>
        ''' 6
        ''' </summary>
        Ceka_se_na_dodavku_od_dodavatele
        ''' <summary>
        ''' 7
        ''' </summary>
        Vytvorit_vydejku_odberateli
        ''' <summary>
        ''' 8
        ''' </summary>
        Provest_fakturaci_odberateli
        ''' <summary>
        ''' 9
        ''' </summary>
        Expedovat_odberateli
        ''' <summary>
        ''' 15
        ''' </summary>
        Vyrizeno1 = 15
        ''' <summary>
        ''' 20
        ''' </summary>
        Posoudit_reklamaci_nebo_vraceni_zbozi = 20
        ''' <summary>
        ''' 21
        ''' </summary>
        Reklamovat_zbozi_u_dodavatele = 21
        ''' <summary>
        ''' 22
        ''' </summary>
        Dobropisovat_nebo_odeslat_reklamovane_nebo_vracene_zbozi_odberateli = 22
        ''' <summary>
        ''' 100
        ''' </summary>
        Vyrizeno2 = 100
    End Enum
End Namespace
