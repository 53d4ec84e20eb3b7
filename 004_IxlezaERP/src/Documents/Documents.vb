' Declares code sets shared by document code: positions, movement kinds, receipt and issue kinds,
' numbering series and payment state. It also declares ISeries, which maps a series kind and
' branch ID to an Integer and reports problems through a SerieInfo.
Namespace Documents
Public Enum DocumentPosition
    NA_ = -1
    Received = 1
    Issued = 2
    Neutral = 3
    Others1 = 5
    Others2 = 6
    Internal = 8
    ' Payment kinds (DOKLADY_Uhrady.ID_Uhrada_Typ) that do not count as received payments.
    UhradaKorekce = 9
    UhradaCashOut = 10
End Enum

''' <summary>
''' Names repeat across DruhPohybu, DruhPrijmu and DruhVydeje with different values. PrijemZVyroby
''' is 9 here but 13 in DruhPrijmu, and VydejDoVyroby is 8 here but 2 in DruhVydeje, so a direct
''' cast between these enums lands on the wrong member.
''' </summary>
Public Enum DruhPohybu
    Prijem = 1          'Prijem
    Vydej = 2         'Vydej
    PrevodZeSkladu = 3       'PrevodZeSkladu
    PrevodNaSklad = 4       'PrevodNaSklad
    VydejDoVyroby = 8         'VydejDoVyroby
    PrijemZVyroby = 9         'PrijemZVyroby
End Enum

Public Enum DruhPrijmu
    BeznyPrijem = 1      'BeznyPrijem
    VydejNaReklamaci = 9      'VydejNaReklamaci
    Inventura = 11      'Inventura
    InterniPrevod = 12      'InterniPrevod
    PrijemZVyroby = 13      'PrijemZVyroby
End Enum

Public Enum DruhVydeje
    BeznyVydej = 1          'BeznyVydej
    VydejDoVyroby = 2      'VydejDoVyroby
    LikvidaceZasob = 3      'LikvidaceZasob
    OstatniVydej = 99        'OstatniVydej
    Dobropis = 101          'Dobropis
    Reklamace = 102         'Reklamace
    Inventura = 201          'Inventura
    Rezie = 202          'Rezie
    InterniPrevod = 203          'InterniPrevod
    Rezervace = 204         ' Rezervace
End Enum

Public Interface ISeries
    Function SelectSerie(Type As SeriesDocuments, IDBranch As Integer) As Integer
    Sub ReportError(info As SerieInfo)
End Interface

''' <summary>
''' Codes are arbitrary and are not ordered by group, so test against named members rather than
''' ranges; the largest, 999253677, still fits the default Integer underlying type.
''' </summary>
Public Enum SeriesDocuments
    _NA = -1
    Objednavka_Odberatel = 6
    Objednavka_Dodavatel = 3007

    PD_DodaciList = 22
    PD_ZalohovaFaktura = 3
    PD_Faktura = 700071
    PD_Faktura_Zahranicni = 700081
    PD_Dobropis = 700073
    PD_Dobropis_Zahranicni = 700083
    PD_Paragon = 700072
    PD_Paragon_Zahranicni = 700082

    VD_Faktura = 3002
    VD_Faktura_Zahranicni = 30021
    VD_ZalohovaFaktura = 3003
    VD_ZalohovaFaktura_Zahranicni = 30031
    VD_Paragon = 3004
    VD_Paragon_Zahranicni = 30041
    VD_Dobropis = 3005
    VD_Dobropis_Zahranicni = 30051
    VD_Faktura_Za_Body = 30022

    VDS_Faktura = 903002
    VDS_Paragon = 903004
    VDS_Dobropis = 903005
    SDS_Vydejka = 903000

    SD_Prijemka = 1
    SD_Vydejka = 3000
    SD_Prevod = 4000

    Reklamace_Odberatel = 15
    Reklamace_Dodavatel = 1500

    ZpetnyList_Odberatel = 17

    ''' <summary>
    ''' Variants add a digit to the base code: 9901 gives 99011 (Zahranicni), 99019 (PG) and 990119
    ''' (both), and the 9902 block follows the same pattern.
    ''' </summary>
    doklad_PokladniPrijmovy = 9901
    doklad_PokladniPrijmovyPG = 99019
    doklad_PokladniPrijmovy_Zahranicni = 99011
    doklad_PokladniPrijmovy_ZahranicniPG = 990119

    doklad_PokladniVydajovy = 9902
    doklad_PokladniVydajovyPG = 99029
    doklad_PokladniVydajovy_Zahranicni = 99021
    doklad_PokladniVydajovy_ZahranicniPG = 990219

    doklad_Zapocet = 15551
    Smlouva = 11011
    Factoring = 15559
    Pohledavka = 15561
    VyuctVymahaniPohledevek = 9771199

    doklad_interni = 99900091

    majetek = 99001
    majetek_LikvidacniProtokol = 9900010

    Zasilka_Odberateli = 978001
    Zasilka_Dodavateli = 978002

    NakladovyList = 800001
    Manifest = 800002

    NabidkaOdberateli = 110003
    NabidkaDodavatele = 110006
    PoptavkaOdberatele = 110002
    PoptavkaDodavateli = 110005

    ObchodniPripad = 100301
    PrikazKJizde = 999253677
End Enum

''' <summary>
''' There is no zero member, so an unassigned field of this type, such as CastkaDokladu.Uhrada,
''' holds 0, which matches none of these states.
''' </summary>
Public Enum StavDokladu
    Uhrazeno = 1
    CastecneUhrazeno = 2
    Neuhrazeno = 3
End Enum

End Namespace
