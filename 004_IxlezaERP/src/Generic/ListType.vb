Namespace Generic
''' <summary>
''' Druhy číselníků
''' </summary>
Public Enum ListType
    ''' <summary>
    ''' Nedefinováno
    ''' </summary>
    _NA = -1
    ''' <summary>
    ''' Banky tuzemské
    ''' </summary>
    BankyTuzemske = 1
    ''' <summary>
    ''' PSČ
    ''' </summary>
    PSC = 3
    ''' <summary>
    ''' Staty
    ''' </summary>
    Staty = 5
    ''' <summary>
    ''' Jednotky času
    ''' </summary>
    JednotkyCasu = 8
    ''' <summary>
    ''' Formy odeslání dokladů
    ''' </summary>
    FormyOdeslaniDokladu = 10
    ''' <summary>
    ''' Formy spolupráce osob ve firmě
    ''' </summary>
    FormySpolupraceOsobVeFirme = 12
    ''' <summary>
    ''' Výpovědi pracovního poměru
    ''' </summary>
    VypovediPracovnihoPomeru = 14
    ''' <summary>
    ''' Funkce profesní
    ''' </summary>
    FunkceProfesni = 15
    ''' <summary>
    ''' Funkce výkonné
    ''' </summary>
    FunkceVykonne = 16
    ''' <summary>
    ''' Jazyky
    ''' </summary>
    Jazyky = 17
    ''' <summary>
    ''' Jazyky - úroveň znalostí
    ''' </summary>
    JazykyUrovenZnalosti = 18
    ''' <summary>
    ''' Měna
    ''' </summary>
    Mena = 19
    ''' <summary>
    ''' Měrná jednotka
    ''' </summary>
    MernaJednotka = 20
    ''' <summary>
    ''' Oddělení
    ''' </summary>
    Oddeleni = 21
    ''' <summary>
    ''' Pohlaví
    ''' </summary>
    Pohlavi = 22
    ''' <summary>
    ''' Reklamace - důvody neuznání
    ''' </summary>
    ReklamaceDuvodNeuznani = 24
    ''' <summary>
    ''' Reklamace - popisy zavady
    ''' </summary>
    ReklamacePopisZavady = 25
    ''' <summary>
    ''' Důvody srážek ze mzdy
    ''' </summary>
    DuvodSrazkyZeMzdy = 29
    ''' <summary>
    ''' Tituly fyzických osob
    ''' </summary>
    TitulyFyzickychOsob = 30
    ''' <summary>
    ''' Typy kontaktů
    ''' </summary>
    TypyKontaktu = 31
    ''' <summary>
    ''' Vzdělání
    ''' </summary>
    Vzdelani = 35
    ''' <summary>
    ''' Zdravotní pojišťovny
    ''' </summary>
    ZdravodniPojistovny = 36
    ''' <summary>
    ''' Zpětný list - důvody neuznání
    ''' </summary>
    ZpetnyListDuvodNeuznani = 38
    ''' <summary>
    ''' Sortiment služeb
    ''' </summary>
    SortimentSluzeb = 47
    ''' <summary>
    ''' Banky zahraniční
    ''' </summary>
    BankyZahranicni = 53
    ''' <summary>
    ''' Rodinní příslušníci
    ''' </summary>
    RodinniPrislusnici = 61
    ''' <summary>
    ''' Ostatní typy bankovních účtů
    ''' </summary>
    OstatniTypyBankovnichUctu = 116
    ''' <summary>
    ''' Obaly - skupinové
    ''' </summary>
    ObalySkupinove = 139
    ''' <summary>
    ''' Obaly - přepravní
    ''' </summary>
    ObalyPrepravni = 140
    ''' <summary>
    ''' Obaly - materiály
    ''' </summary>
    ObalyMaterialy = 142
    ''' <summary>
    ''' Důvody storna dokladu
    ''' </summary>
    DuvodStornaDokladu = 151
    ''' <summary>
    ''' Dodávané služby
    ''' </summary>
    DodavaneSluzby = 201
    ''' <summary>
    ''' Majetek - kategorie
    ''' </summary>
    MajetekKategorie = 301
    ''' <summary>
    ''' Majetek - umístění
    ''' </summary>
    MajetekUmisteni = 303
    ''' <summary>
    ''' Konstatní symboly
    ''' </summary>
    KonstatniSymbol = 309
    ''' <summary>
    ''' Majetek - názvosloví
    ''' </summary>
    MajetekNazvoslovi = 333
    ''' <summary>
    ''' Majetek - důvoody vyřazení majetku
    ''' </summary>
    MajetekDuvodVyrazeni = 334
    ''' <summary>
    ''' Zpětný list - důvody vrácení zboží
    ''' </summary>
    ZpetnyListDuvodVraceniZbozi = 510
    ''' <summary>
    ''' Ostatní typy dokladů dodavatele
    ''' </summary>
    OstatniDokladyDodavatele = 601
    ''' <summary>
    ''' CRM - typy jednání s partnerem
    ''' </summary>
    CRMTypyJednaniSPartnerem = 888
    ''' <summary>
    ''' Smlouvy - typy smluv
    ''' </summary>
    SmlouvyTypySmluv = 1101
    ''' <summary>
    ''' Smlouvy - pozice stran ve smlouvě
    ''' </summary>
    SmlouvyPoziceStranSmlouvy = 1102
    ''' <summary>
    ''' Pokladní doklad - účel
    ''' </summary>
    PokladniDokladUcel = 9902
    ''' <summary>
    ''' Pokladna - výsledek kontroly
    ''' </summary>
    VysledekKontrolyPokladny = 11002
    ''' <summary>
    ''' Doplňující informace o zaměstnanci A vzdělání zaměstnance - stav vysokoškolského, již dokončeného studia zaměstnance
    ''' </summary>
    StavDokonceniStudia = 11003
    ''' <summary>
    ''' Zkoušky - název zkoušky 
    ''' </summary>
    Zkousky = 11007
    ''' <summary>
    ''' Školení zaměstnance název školení
    ''' </summary>
    Skoleni = 11008
    ''' <summary>
    ''' Doprava do zaměstnání - způsob dopravy
    ''' </summary>
    DopravaDoZamestnani = 11009
    ''' <summary>
    ''' Doplňující informace o zaměstnanci a vzdělání zaměstnance - důvod přerušení vysokoškolského, již dokončeného studia zaměstnance
    ''' </summary>
    DuvodPreruseni = 11011
    'EvidenceMzdovychUdaju
    ''' <summary>
    ''' Číselník odměn
    ''' </summary>
    Odmeny = 11100
    ''' <summary>
    ''' Pokuty - druhy pokut
    ''' </summary>
    Pokuty = 11101
    ''' <summary>
    ''' Evidence mzdových údajů - příplatky pojmenování
    ''' </summary>
    Priplatky = 11102
    ''' <summary>
    ''' Srážky
    ''' </summary>
    Srazky = 11103
    ''' <summary>
    ''' Pracovní stav
    ''' </summary>
    PracovniStav = 22002
    ''' <summary>
    ''' Typ záznamu pro historii pro evidenci
    ''' </summary>
    TypZaznamuKZamestnanci = 36001
    ''' <summary>
    ''' Hlavní obchodní činnost
    ''' </summary>
    HlavniObchodniCinnost = 211001
    ''' <summary>
    ''' Důvody archivace adresní karty
    ''' </summary>
    DuvodyArchivaceAdresniKarty = 211301
    ''' <summary>
    ''' Skladová pozice velikost
    ''' </summary>
    VelikostSkladovePozice = 333020
    ''' <summary>
    ''' Objednávka dodavatele - poznámka
    ''' </summary>
    PoznamkaKObjednavceDodavatele = 333929
    ''' <summary>
    ''' Seznam SMS šablon
    ''' </summary>
    SMSTemplate = 401401


End Enum
End Namespace
