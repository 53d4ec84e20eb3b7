' Flattens one purchased product line together with its order, delivery note, invoice, reclamation
' and return, each given as an ID and number pair. It also carries issued and returned quantities,
' the total price with VAT, the currency code, symbol and format mask, and whether the product can
' be returned within a set number of days. It has no constructor, so every value comes through its
' settable properties.
Imports Ixleza.ElvaLia.Culture
Namespace Entities
Public Class PurchasedProductItem

    Public Property ID As Integer
    Public Property GroupID As Integer
    Public Property GroupCode As String
    Public Property ProductID As Integer
    Public Property ProductCode As String
    Public Property Manufacturer As String
    Public Property Name As String
    Public Property OrderID As Integer
    Public Property OrderNumber As String
    Public Property DeliveryNoteID As Integer
    Public Property DeliveryNoteNumber As String
    Public Property InvoiceID As Integer
    Public Property InvoiceNumber As String
    Public Property ReclamationID As Integer
    Public Property ReclamationNumber As String
    Public Property ReturnID As Integer
    Public Property ReturnNumber As String
    Public Property PurchaseDate As Date
    Public Property IsCanceled As Boolean
    Public Property IssuedQuantity As Double
    Public Property ReturnedQuantity As Double
    Public Property TotalPriceWithVAT As Double
    Public Property CurrencyCode As String
    Public Property CurrencySymbol As String
    Public Property CurrencyFormatMask As String
    Public Property IsReturnable As Boolean
    Public Property DaysToReturn As Integer
End Class
End Namespace
