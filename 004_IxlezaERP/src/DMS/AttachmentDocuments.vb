Namespace DMS
''' <summary>
''' Every value is explicit and the list is not in numeric order: DOKLAD = 1 sits beside
''' DOKLAD_UHRADY = 1001, and 2001 to 2003, 3001, 30050 and 35460 come later. Search all values
''' before picking a new number, because Visual Basic accepts two members with one value and
''' ToString then gives only one name. vsechny_ is the only negative value, so a test against -1
''' separates it from every real kind.
''' </summary>
Public Enum AttachmentDocuments As Integer

  ''' <summary>
  ''' ENABLED (vsechny != -1 as Integer)
  ''' </summary>
  vsechny_ = -1

  ''' <summary>
  ''' Faktura
  ''' </summary>
  DOKLAD = 1

  ''' <summary>
  ''' Příjem platby k dokladu
  ''' </summary>
  DOKLAD_UHRADY = 1001

  ''' <summary>
  ''' PRODUKT
  ''' </summary>
  PRODUKT = 2

  ''' <summary>
  ''' PRODUKT DOKUMENTACE
  ''' </summary>
  PRODUKT_Dokumentace = 201

  ''' <summary>
  ''' SKLADOVA KARTA
  ''' </summary>
  SKLADKARTA = 3

  ''' <summary>
  ''' ADRESA
  ''' </summary>
  ADRESKARTA = 4

  ''' <summary>
  ''' SMLOUVA
  ''' </summary>
  SMLOUVA = 5

  ''' <summary>
  ''' Doklad (Doklady pokladny, Příjmové a Vrakové)
  ''' </summary>
  POKLADNIDOKLAD = 7

  ''' <summary>
  ''' Náklady
  ''' </summary>
  NAKLADOVYLIST = 9

  ''' <summary>
  ''' MAJETEK
  ''' </summary>
  MAJETEK = 12

  ''' <summary>
  ''' 2020-08-03 | Odhlášení uživatele + ERP uživatel
  ''' </summary>
  UZIVATEL = 15

  ''' <summary>
  ''' OBJEDNAVKA
  ''' </summary>
  OBJEDNAVKA = 17

  ''' <summary>
  ''' SKLADOVÝ PŘEVOD
  ''' </summary>
  SKLADOVYPREVOD = 19

  ''' <summary>
  ''' 2020-08-04 | propojení CRM
  ''' </summary>
  OBCHODNIPRIPAD = 29

  ''' <summary>
  ''' 2020-10-19 | přílohy pro příjemky a výdejky
  ''' </summary>
  VYDEJKA_PRIJEMKA = 40

  ''' <summary>
  ''' These values step by 100 (150, 250, 350), while 160, 180, 200 and 210 are used nearby.
  ''' </summary>
  VEREJNA_SLOZKA_SYSTEMU = 150

  OSOBA_VE_FIRME = 250

  REKLAMACE = 350


  '2021-12-25 | FR | NSWARE-578 | Přílohy u zaměstnance
  ''' <summary>
  ''' Přílohy u zaměstnance
  ''' </summary>
  ZAMESTNANEC = 160


  ''' <summary>
  ''' 2023-01-19 | CRM |
  ''' Poznámka z aktivity je přílohou k Zaměstanci. Kvůli poznámkám tedy potřebuji dvoufázový identifikátor (přílohu k poznámce).
  ''' </summary>
  ZAMESTANEC_POZNAMKA = 180

  ' 2023-01-19 | NXS-1739 | vratky
  ''' <summary>
  ''' Fotografie u položky vratky
  ''' </summary>
  VRATKA_Polozka = 210

  ' 2023-01-19 | NXS-1739 | vratky
  ''' <summary>
  ''' Přiložené dokumenty u vratky
  ''' </summary>
  VRATKA = 200

  '2024-04-29 | SHOP-129 | Document on shop page
  SMERNICE = 1500

  ' 2025-02-05 | NXS-4558 | kalendář -> události:: Přílohy k úkolům a událostem

  ''' <summary>
  ''' Z poznámky události se založí jako příloha k události.
  ''' </summary>
  UDALOST = 2001

  ''' <summary>
  ''' Z poznámky događej se založí přímo jako příloha k Úkolu.
  ''' </summary>
  UKOL = 2002

  ''' <summary>
  ''' Z poznámky k Úkolu se založí jako příloha k události, která byla vygenrovaná z Úkolu.
  ''' </summary>
  UKOL_Interni = 2003


  ''' <summary>
  ''' z poznámky mzdové skupiny se založí jako poznámka společná pro všechny zaměstnance, kteří schází do toho kterého typu skupiny
  ''' </summary>
  PERSONALISTIKA_MzdovaSkupina = 30050



  '2024-06-20 | SHOP-215 FE Anotace k produktum na strance
  ''' <summary>
  ''' Přílohy u Poznámek ke stránkám (Statické stránky ve Storefrontu)
  ''' </summary>
  SHOP_PAGE_ANOTATION = 3001


  '2025-05-29 | NXSPP-1044 : Adresní štítky na paletu
  ''' <summary>
  ''' Adresní štítky na paletu
  ''' </summary>
  TRANSPORTATION_LABEL = 35460


End Enum
End Namespace
