Imports System.ComponentModel

Namespace Notifier.Designer
''' <summary>
''' Vzory prostých markerů
''' </summary>
Public Enum MarkerIDs

    ''' <summary>
    ''' The per-subject enums in MarkerEnums take their values from these members, so renumbering
    ''' here changes them too. Values run 1 to 89 with 7 and 49 unused, and none is 0. Description
    ''' holds the display text.
    ''' </summary>
    <Description("N/A")>
    _NA = -1

#Region "Středisko systému"
    ''' <summary>
    ''' ID střediska systému
    ''' </summary>
    <Description("ID střediska")>
    SystemBranchID = 1

    ''' <summary>
    ''' Název firmy střediska systému
    ''' </summary>
    <Description("Název firmy")>
    SystemBranchCompanyName = 2
#End Region


#Region "Objednávka odběratele"
    ''' <summary>
    ''' ID objednávky odběratele
    ''' </summary>
    <Description("ID objednávky")>
    OrderID = 3

    ''' <summary>
    ''' Číslo objednávky odběratele
    ''' </summary>
    <Description("Číslo objednávky")>
    OrderNumber = 4

    ''' <summary>
    ''' Datum vystavení objednávky odběratele
    ''' </summary>
    <Description("Datum objednávky")>
    OrderDate = 5

    ''' <summary>
    ''' Poznámka objednávky odběratele
    ''' </summary>
    <Description("Poznámka objednávky")>
    OrderNote = 6
#End Region

#Region "Partner - zákazník"

    ''' <summary>
    ''' ID partnera
    ''' </summary>
    <Description("ID partnera")>
    PartnerID = 8

    ''' <summary>
    ''' Zobrazovaný název partnera (obchodní firma/příjmení a jméno)
    ''' </summary>
    <Description("Název partnera")>
    PartnerName = 9

#End Region


#Region "Partner - provozovna"

    ''' <summary>
    ''' ID provozovny partnera
    ''' </summary>
    <Description("ID provozovny")>
    PartnerBranchID = 10

    ''' <summary>
    ''' Obchodní firma provozovny
    ''' </summary>
    <Description("Název provozovny")>
    PartnerBranchName = 11


#End Region

#Region "Doprava - obecná část"

    ''' <summary>
    ''' ID dopravy
    ''' </summary>
    <Description("ID dopravy")>
    TransportID = 12

    ''' <summary>
    ''' Název dopravy (firmy)
    ''' </summary>
    <Description("Název dopravy")>
    TransportName = 13

#End Region

#Region "Doprava - Zásilkovna"

    ''' <summary>
    ''' ID Zásilkovna
    ''' </summary>
    <Description("Zásilkovna - ID")>
    TransportZasilkovnaID = 14

    ''' <summary>
    ''' These Zásilkovna members have only Description text. MarkerIDsForTransport repeats each
    ''' value by name, so a member added here must also be added there.
    ''' </summary>
    <Description("Zásilkovna - Název")>
    TransportZasilkovnaName = 15

    <Description("Zásilkovna - Ulice")>
    TransportZasilkovnaStreet = 16

    <Description("Zásilkovna - Město")>
    TransportZasilkovnaCity = 17

    <Description("Zásilkovna - URL")>
    TransportZasilkovnaURL = 18

#End Region

#Region "Doprava - Pobočka systému"

    ''' <summary>
    ''' This block describes the branch used as a transport point. It is a separate member set from
    ''' SystemBranchID (1) and SystemBranchCompanyName (2), and it is listed under
    ''' MarkerIDsForTransport, not MarkerIDsForSystemBranch.
    ''' </summary>
    <Description("Pobočka - ID")>
    TransportSystemBranchID = 19

    <Description("Pobočka - Název")>
    TransportSystemBranchName = 20

    <Description("Pobočka - Ulice")>
    TransportSystemBranchStreet = 21

    <Description("Pobočka - Město")>
    TransportSystemBranchCity = 22

    <Description("Pobočka - PSČ")>
    TransportSystemBranchZipCode = 23

    <Description("Pobočka - Stát")>
    TransportSystemBranchCountry = 24

    <Description("Pobočka - Telefon")>
    TransportSystemBranchPhoneNumber = 25

    <Description("Pobočka - Email")>
    TransportSystemBranchEmail = 26

    <Description("Pobočka - URL")>
    TransportSystemBranchURL = 27

    <Description("Pobočka - Otevírací hodiny")>
    TransportSystemBranchOpeningHours = 28

#End Region


#Region "Doprava - Balíkovna"

    ''' <summary>
    ''' ID služby Balíkovna
    ''' </summary>
    <Description("Balíkovna - ID")>
    TransportBalikovnaID = 29

    ''' <summary>
    ''' Název výdejního místa
    ''' </summary>
    <Description("Balíkovna - Název")>
    TransportBalikovnaName = 30

    ''' <summary>
    ''' Ulice
    ''' </summary>
    <Description("Balíkkovna - Ulice")>
    TransportBalikovnaStreet = 31

    ''' <summary>
    ''' Město
    ''' </summary>
    <Description("Balíkovna - Město")>
    TransportBalikovnaCity = 32

    ''' <summary>
    ''' PSČ
    ''' </summary>
    <Description("Balíkovna - PSČ")>
    TransportBalikovnaZipCode = 33

    ''' <summary>
    ''' Otevírací hodiny
    ''' </summary>
    <Description("Balíkovna - Otevírací hodiny")>
    TransportBalikovnaOpeningHours = 34

#End Region


#Region "Doprava - DPD"

    ''' <summary>
    ''' ID služby DPD
    ''' </summary>
    <Description("DPD - ID")>
    TransportDPDID = 35

    ''' <summary>
    ''' Název výdejního místa
    ''' </summary>
    <Description("DPD - Název")>
    TransportDPDName = 36

    ''' <summary>
    ''' Ulice
    ''' </summary>
    <Description("DPD - Ulice")>
    TransportDPDStreet = 37

    ''' <summary>
    ''' Město
    ''' </summary>
    <Description("DPD - Město")>
    TransportDPDCity = 38

    ''' <summary>
    ''' PSČ
    ''' </summary>
    <Description("DPD - PSČ")>
    TransportDPDZipCode = 39

    ''' <summary>
    ''' Telefon
    ''' </summary>
    <Description("DPD - Telefon")>
    TransportDPDPhoneNumber = 40

    ''' <summary>
    ''' Email
    ''' </summary>
    <Description("DPD - Email")>
    TransportDPDEmail = 41

    ''' <summary>
    ''' Otevírací hodiny
    ''' </summary>
    <Description("DPD - Otevírací hodiny")>
    TransportDPDOpeningHours = 42

#End Region

#Region "Doprava - PPL"

    ''' <summary>
    ''' ID služby PPL
    ''' </summary>
    <Description("PPL - ID")>
    TransportPPLID = 43

    ''' <summary>
    ''' Název výdejního místa
    ''' </summary>
    <Description("PPL - Název")>
    TransportPPLName = 44

    ''' <summary>
    ''' ULice
    ''' </summary>
    <Description("PPL - Ulice")>
    TransportPPLStreet = 45

    ''' <summary>
    ''' Město
    ''' </summary>
    <Description("PPL - Město")>
    TransportPPLCity = 46

    ''' <summary>
    ''' PSČ
    ''' </summary>
    <Description("PPL - PSČ")>
    TransportPPLZipCode = 47

    ''' <summary>
    ''' Otevírací hodiny
    ''' </summary>
    <Description("PPL - Otevírací hodiny")>
    TransportPPLOpeningHours = 48

#End Region

#Region "Položka objednávky"

    ''' <summary>
    ''' ID položky objednávky
    ''' </summary>
    <Description("Položka objednávky - ID")>
    OrderItemID = 50

    ''' <summary>
    ''' Kód celý
    ''' </summary>
    <Description("Položka objednávky - Kód")>
    OrderItemCode = 51

    ''' <summary>
    ''' Název výrobce
    ''' </summary>
    <Description("Položka objednávky - Výrobce")>
    OrderItemBrandName = 52

    ''' <summary>
    ''' Název položky
    ''' </summary>
    <Description("Položka objednávky - Název")>
    OrderItemName = 53

    ''' <summary>
    ''' Objednáná množství
    ''' </summary>
    <Description("Položka objednávky - Množství objednáno")>
    OrderItemQuantityOrdered = 54

    ''' <summary>
    ''' Zrušená množství
    ''' </summary>
    <Description("Položka objednávky - Množství zrušeno")>
    OrderItemQuantityCanceled = 55

    ''' <summary>
    ''' Připravovaná množství
    ''' </summary>
    <Description("Položka objednávky - Množství připravováno")>
    OrderItemQuantityPreparing = 56

    ''' <summary>
    ''' Připravená množství
    ''' </summary>
    <Description("Položka objednávky - Množství připraveno")>
    OrderItemQuantityPrepared = 57

    ''' <summary>
    ''' Vydaná množství
    ''' </summary>
    <Description("Položka objednávky - Množství dodáno")>
    OrderItemQuantityIssued = 58

    ''' <summary>
    ''' Cena za MJ bez DPH
    ''' </summary>
    <Description("Položka objednávky - Cena za MJ bez DPH")>
    OrderItemUnitPriceWithoutVAT = 59

    ''' <summary>
    ''' Cena za MJ DPH
    ''' </summary>
    <Description("Položka objednávky - Cena za MJ DPH")>
    OrderItemUnitPriceVAT = 60

    ''' <summary>
    ''' Cena za MJ s DPH
    ''' </summary>
    <Description("Položka objednávky - Cena za MJ s DPH")>
    OrderItemUnitPriceWithVAT = 61

    ''' <summary>
    ''' Cena položky celkem bez DPH
    ''' </summary>
    <Description("Položka objednávky - Cena celkem bez DPH")>
    OrderItemItemPriceWithoutVAT = 62

    ''' <summary>
    ''' DPH položky celkem
    ''' </summary>
    <Description("Položka objednávky - Cena celkem DPH")>
    OrderItemItemPriceVAT = 63

    ''' <summary>
    ''' Cena položky celkem s DPH
    ''' </summary>
    <Description("Položka objednávky - Cena celkem s DPH")>
    OrderItemItemPriceWithVAT = 64

    ''' <summary>
    ''' slevy procentuální
    ''' </summary>
    <Description("Položka objednávky - Sleva (%)")>
    OrderItemDiscountPercent = 65

    ''' <summary>
    ''' textuální reprezentace sazby DPH
    ''' </summary>
    <Description("Položka objednávky - Sazba DPH (%)")>
    OrderItemVATRate = 66

#End Region

    ''' <summary>
    ''' Název odběratele
    ''' </summary>
    <Description("Fakturační údaje - Název")>
    OrderODBName = 67

    ''' <summary>
    ''' ulice
    ''' </summary>
    <Description("Fakturační údaje - Ulice")>
    OrderODBStreet = 68
    ''' <summary>
    ''' město
    ''' </summary>
    <Description("Fakturační údaje - Město")>
    OrderODBCity = 69
    ''' <summary>
    ''' PSČ
    ''' </summary>
    <Description("Fakturační údaje - PSČ")>
    OrderODBZipCode = 70
    ''' <summary>
    ''' stát
    ''' </summary>
    <Description("Fakturační údaje - Stát")>
    OrderODBCountry = 71
    ''' <summary>
    ''' IČO, IČ
    ''' </summary>
    <Description("Fakturační údaje - IČ")>
    OrderODBIC = 72
    ''' <summary>
    ''' DIČ
    ''' </summary>
    <Description("Fakturační údaje - DIČ")>
    OrderODBDIC = 73
    ''' <summary>
    ''' Plátce DPH, IČDPH
    ''' </summary>
    <Description("Fakturační údaje - IČDPH")>
    OrderODBICDPH = 74

    ''' <summary>
    ''' Název příjemce
    ''' </summary>
    <Description("Dodací údaje - Název")>
    OrderPRJName = 75

    ''' <summary>
    ''' ulice
    ''' </summary>
    <Description("Dodací údaje - Ulice")>
    OrderPRJStreet = 76
    ''' <summary>
    ''' město
    ''' </summary>
    <Description("Dodací údaje - Město")>
    OrderPRJCity = 77
    ''' <summary>
    ''' PSČ
    ''' </summary>
    <Description("Dodací údaje - PSČ")>
    OrderPRJZipCode = 78
    ''' <summary>
    ''' stát
    ''' </summary>
    <Description("Dodací údaje - Stát")>
    OrderPRJCountry = 79

    ''' <summary>
    ''' Telefon
    ''' </summary>
    <Description("Dodací údaje - Telefon")>
    OrderPRJPhoneNumber = 80

    ''' <summary>
    ''' email
    ''' </summary>
    <Description("Dodací údaje - Email")>
    OrderPRJEmail = 81

    ''' <summary>
    ''' Like the billing (ODB, 67-74) and delivery (PRJ, 75-81) members above, these sit outside any
    ''' region but belong to MarkerIDsForOrder.
    ''' </summary>
    <Description("Celková částka objednávky")>
    OrderTotalPrice = 82

    ''' <summary>
    ''' Currency is its own marker, apart from OrderTotalPrice.
    ''' </summary>
    <Description("Měna objednávky")>
    OrderCurrency = 83

#Region "Doprava - InPost"

    ''' <summary>
    ''' ID služby InPost
    ''' </summary>
    <Description("InPost - ID")>
    TransportInPostID = 84

    ''' <summary>
    ''' Kód služby InPost
    ''' </summary>
    <Description("InPost - Kód")>
    TransportInPostName = 85

    ''' <summary>
    ''' ULice
    ''' </summary>
    <Description("InPost - Ulice")>
    TransportInPostStreet = 86

    ''' <summary>
    ''' Město
    ''' </summary>
    <Description("InPost - Město")>
    TransportInPostCity = 87

    ''' <summary>
    ''' PSČ
    ''' </summary>
    <Description("InPost - PSČ")>
    TransportInPostZipCode = 88

    ''' <summary>
    ''' Otevírací hodiny
    ''' </summary>
    <Description("InPost - Otevírací hodiny")>
    TransportInPostOpeningHours = 89
#End Region

End Enum

''' <summary>
''' id konstruktovatelných elementů
''' </summary>
Public Enum ConstructElementIDs

    ''' <summary>
    ''' Markers come in begin/end pairs: 1/2 for plain text and 3/4 for an HTML table row. The begin
    ''' value is odd and its end is the next even number. These numbers restart at 1 and overlap
    ''' MarkerIDs, so a bare number only makes sense together with its kind,
    ''' MarkerTypes.ConstructElement.
    ''' </summary>
    <Description("Začátek opakování položek objednávky (čistý text)")>
    RepeatOrderItemsTextBeginning = 1

    <Description("Konec opakování položek objednávky (čistý text)")>
    RepeatOrderItemsTextEnd = 2

    ''' <summary>
    ''' The HTML pair frames a table row rather than plain text. Each begin needs its matching end
    ''' of the same form.
    ''' </summary>
    <Description("Začátek opakování položek objednávky (řádek HTML tabulky)")>
    RepeatOrderItemsHTMLTableRowBeginning = 3

    <Description("Konec opakování položek objednávky (řádek HTML tabulky)")>
    RepeatOrderItemsHTMLTableRowEnd = 4

End Enum

End Namespace
