' Enumerations for the notification template designer. SubjectTypes lists template subjects with
' Czech display labels. Each MarkerIDsFor enum narrows MarkerIDs to the markers valid for one
' subject. MarkerTypes, MarkerInsertTypes and MarkerInputTypes describe how a marker is
' represented, inserted and entered. The subject enums take their values from MarkerIDs rather
' than numbering themselves, so CType between a subject enum and MarkerIDs lands on the same
' marker; for example, MarkerIDsForOrder.OrderNumber and MarkerIDs.OrderNumber are both 4. Every
' enum here except the MarkerIDsFor ones reserves -1 as _NA.
Imports System.ComponentModel

Namespace Notifier.Designer
''' <summary>
''' Předmět šablony
''' </summary>
Public Enum SubjectTypes
    ''' <summary>
    ''' The Description texts are Czech labels held in System.ComponentModel's DescriptionAttribute;
    ''' _NA at -1 stands apart from the real subjects, which are numbered 1 to 5.
    ''' </summary>
    <Description("N/A")>
    _NA = -1

    <Description("Středisko")>
    SystemBranch = 1

    <Description("Objednávka")>
    Order = 2

    <Description("Partner")>
    Partner = 3

    <Description("Doprava")>
    Transport = 4

    <Description("Položka objednávky")>
    OrderItem = 5

End Enum

''' <summary>
''' Kódy markerů pro předmět středisko
''' </summary>
Public Enum MarkerIDsForSystemBranch
    ''' <summary>
    ''' Only markers 1 and 2 belong to the branch subject. A new MarkerIDs member does not appear in
    ''' any subject enum by itself, so it has to be added to the right one with the same MarkerIDs
    ''' value.
    ''' </summary>
    SystemBranchID = MarkerIDs.SystemBranchID
    SystemBranchCompanyName = MarkerIDs.SystemBranchCompanyName
End Enum

''' <summary>
''' Kódy markerů pro předmět objednávka
''' </summary>
Public Enum MarkerIDsForOrder

    ''' <summary>
    ''' The values are not contiguous. The order subject takes MarkerIDs 3 to 6 plus 67 to 83, which
    ''' sit after the order item block in MarkerIDs. Per their Description texts, the ODB members
    ''' are billing details and the PRJ members are delivery details, followed by the total price
    ''' and the currency.
    ''' </summary>
    OrderID = MarkerIDs.OrderID
    OrderNumber = MarkerIDs.OrderNumber
    OrderDate = MarkerIDs.OrderDate
    OrderNote = MarkerIDs.OrderNote
    OrderODBName = MarkerIDs.OrderODBName
    OrderODBStreet = MarkerIDs.OrderODBStreet
    OrderODBCity = MarkerIDs.OrderODBCity
    OrderODBZipCode = MarkerIDs.OrderODBZipCode
    OrderODBCountry = MarkerIDs.OrderODBCountry
    OrderODBIC = MarkerIDs.OrderODBIC
    OrderODBDIC = MarkerIDs.OrderODBDIC
    OrderODBICDPH = MarkerIDs.OrderODBICDPH
    OrderPRJName = MarkerIDs.OrderPRJName
    OrderPRJStreet = MarkerIDs.OrderPRJStreet
    OrderPRJCity = MarkerIDs.OrderPRJCity
    OrderPRJZipCode = MarkerIDs.OrderPRJZipCode
    OrderPRJCountry = MarkerIDs.OrderPRJCountry
    OrderPRJPhoneNumber = MarkerIDs.OrderPRJPhoneNumber
    OrderPRJEmail = MarkerIDs.OrderPRJEmail
    OrderTotalPrice = MarkerIDs.OrderTotalPrice
    OrderCurrency = MarkerIDs.OrderCurrency

End Enum

''' <summary>
''' Kódy markerů pro předmět obchodní partner
''' </summary>
Public Enum MarkerIDsForPartner

    ''' <summary>
    ''' Partner and partner branch markers, which are MarkerIDs 8 to 11; 7 is skipped in MarkerIDs.
    ''' </summary>
    PartnerID = MarkerIDs.PartnerID
    PartnerName = MarkerIDs.PartnerName
    PartnerBranchID = MarkerIDs.PartnerBranchID
    PartnerBranchName = MarkerIDs.PartnerBranchName

End Enum

''' <summary>
''' Kódy markerů pro předmět položka objednávky
''' </summary>
Public Enum MarkerIDsForOrderItem

    ''' <summary>
    ''' Order item markers occupy MarkerIDs 50 to 66. They cover code, brand and name, the quantity
    ''' at each stage, unit and line prices with and without VAT, discount and VAT rate.
    ''' </summary>
    OrderItemID = MarkerIDs.OrderItemID
    OrderItemCode = MarkerIDs.OrderItemCode
    OrderItemBrandName = MarkerIDs.OrderItemBrandName
    OrderItemName = MarkerIDs.OrderItemName
    OrderItemQuantityOrdered = MarkerIDs.OrderItemQuantityOrdered
    OrderItemQuantityCanceled = MarkerIDs.OrderItemQuantityCanceled
    OrderItemQuantityPreparing = MarkerIDs.OrderItemQuantityPreparing
    OrderItemQuantityPrepared = MarkerIDs.OrderItemQuantityPrepared
    OrderItemQuantityIssued = MarkerIDs.OrderItemQuantityIssued
    OrderItemUnitPriceWithoutVAT = MarkerIDs.OrderItemUnitPriceWithoutVAT
    OrderItemUnitPriceVAT = MarkerIDs.OrderItemUnitPriceVAT
    OrderItemUnitPriceWithVAT = MarkerIDs.OrderItemUnitPriceWithVAT
    OrderItemItemPriceWithoutVAT = MarkerIDs.OrderItemItemPriceWithoutVAT
    OrderItemItemPriceVAT = MarkerIDs.OrderItemItemPriceVAT
    OrderItemItemPriceWithVAT = MarkerIDs.OrderItemItemPriceWithVAT
    OrderItemDiscountPercent = MarkerIDs.OrderItemDiscountPercent
    OrderItemVATRate = MarkerIDs.OrderItemVATRate

End Enum

''' <summary>
''' Kódy markerů pro předmět doprava
''' </summary>
Public Enum MarkerIDsForTransport

    ''' <summary>
    ''' Transport markers span MarkerIDs 12 to 48, grouped by carrier. The InPost group is separate,
    ''' at 84 to 89, at the very end of MarkerIDs, so range checks over 12 to 48 alone would miss
    ''' it.
    ''' </summary>
    TransportID = MarkerIDs.TransportID
    TransportName = MarkerIDs.TransportName
    TransportZasilkovnaID = MarkerIDs.TransportZasilkovnaID
    TransportZasilkovnaName = MarkerIDs.TransportZasilkovnaName
    TransportZasilkovnaStreet = MarkerIDs.TransportZasilkovnaStreet
    TransportZasilkovnaCity = MarkerIDs.TransportZasilkovnaCity
    TransportZasilkovnaURL = MarkerIDs.TransportZasilkovnaURL
    TransportSystemBranchID = MarkerIDs.TransportSystemBranchID
    TransportSystemBranchName = MarkerIDs.TransportSystemBranchName
    TransportSystemBranchStreet = MarkerIDs.TransportSystemBranchStreet
    TransportSystemBranchCity = MarkerIDs.TransportSystemBranchCity
    TransportSystemBranchZipCode = MarkerIDs.TransportSystemBranchZipCode
    TransportSystemBranchCountry = MarkerIDs.TransportSystemBranchCountry
    TransportSystemBranchPhoneNumber = MarkerIDs.TransportSystemBranchPhoneNumber
    TransportSystemBranchEmail = MarkerIDs.TransportSystemBranchEmail
    TransportSystemBranchURL = MarkerIDs.TransportSystemBranchURL
    TransportSystemBranchOpeningHours = MarkerIDs.TransportSystemBranchOpeningHours
    TransportBalikovnaID = MarkerIDs.TransportBalikovnaID
    TransportBalikovnaName = MarkerIDs.TransportBalikovnaName
    TransportBalikovnaStreet = MarkerIDs.TransportBalikovnaStreet
    TransportBalikovnaCity = MarkerIDs.TransportBalikovnaCity
    TransportBalikovnaZipCode = MarkerIDs.TransportBalikovnaZipCode
    TransportBalikovnaOpeningHours = MarkerIDs.TransportBalikovnaOpeningHours
    TransportDPDID = MarkerIDs.TransportDPDID
    TransportDPDName = MarkerIDs.TransportDPDName
    TransportDPDStreet = MarkerIDs.TransportDPDStreet
    TransportDPDCity = MarkerIDs.TransportDPDCity
    TransportDPDZipCode = MarkerIDs.TransportDPDZipCode
    TransportDPDPhoneNumber = MarkerIDs.TransportDPDPhoneNumber
    TransportDPDEmail = MarkerIDs.TransportDPDEmail
    TransportDPDOpeningHours = MarkerIDs.TransportDPDOpeningHours
    TransportPPLID = MarkerIDs.TransportPPLID
    TransportPPLName = MarkerIDs.TransportPPLName
    TransportPPLStreet = MarkerIDs.TransportPPLStreet
    TransportPPLCity = MarkerIDs.TransportPPLCity
    TransportPPLZipCode = MarkerIDs.TransportPPLZipCode
    TransportPPLOpeningHours = MarkerIDs.TransportPPLOpeningHours
    TransportInPostID = MarkerIDs.TransportInPostID
    TransportInPostName = MarkerIDs.TransportInPostName
    TransportInPostStreet = MarkerIDs.TransportInPostStreet
    TransportInPostCity = MarkerIDs.TransportInPostCity
    TransportInPostZipCode = MarkerIDs.TransportInPostZipCode
    TransportInPostOpeningHours = MarkerIDs.TransportInPostOpeningHours

End Enum


''' <summary>
''' typy reprezentace markerů
''' </summary>
Public Enum MarkerTypes
    ''' <summary>
    ''' Unlike SubjectTypes, these members carry no Description attribute, so they have no display
    ''' label. _NA at -1 marks an unset representation, and the four real types are numbered 1 to 4.
    ''' </summary>
    _NA = -1

    ''' <summary>
    ''' vzor
    ''' </summary>
    Pattern = 1

    ''' <summary>
    ''' proměnná, např. název střediska
    ''' </summary>
    Variable = 2

    ''' <summary>
    ''' konstanta, která bude pokaždé vyrenderována stejně
    ''' </summary>
    Constant = 3

    ''' <summary>
    ''' Konstruktovatelný element, jako je například počátek výpisu položek objednávky
    ''' </summary>
    ConstructElement = 4

End Enum

''' <summary>
''' Jakým způsobem se má marker vkládat (typ inkorporace)
''' </summary>
Public Enum MarkerInsertTypes
    ''' <summary>
    ''' Directly and ToClipboard (1 and 2) do not refer to any table. BeforeHTMLTableRow and
    ''' AfterHTMLTableRow (3 and 4) position the marker relative to an HTML table row.
    ''' </summary>
    _NA = -1

    ''' <summary>
    ''' přímo
    ''' </summary>
    Directly = 1

    ''' <summary>
    ''' do schránky
    ''' </summary>
    ToClipboard = 2

    ''' <summary>
    ''' Před html řádku tabulky
    ''' </summary>
    BeforeHTMLTableRow = 3

    ''' <summary>
    ''' za html řádku tabulky
    ''' </summary>
    AfterHTMLTableRow = 4

End Enum

''' <summary>
''' Formát vstupu hodnoty markeru
''' </summary>
Public Enum MarkerInputTypes
    ''' <summary>
    ''' Tells whether the value entered for a marker is plain text (1) or HTML (2); -1 leaves the
    ''' format unset.
    ''' </summary>
    _NA = -1
    Text = 1
    HTMLText = 2
End Enum


End Namespace
