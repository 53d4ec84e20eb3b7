' Carries a product's price data across the service boundary as a data contract, holding
' per-piece, total, surcharge and discount amounts, each with and without VAT and in a base and a
' second currency. The copy constructor maps an ERP.Entities.Price into this shape. It seeds both
' the Ancestor and the current per-piece fields from the source's per-piece values and converts
' each surcharge through the Surcharge copy constructor. It leaves totals and discounts at zero,
' to be filled by whoever uses the object.
Imports System.Runtime.Serialization

Namespace Entities.WS
    <DataContract(Name:="Price")>
    Public Class Price

        <DataMember()>
        Public Property ProductID As Integer
        <DataMember()>
        Public Property BuyPrice As Double
        <DataMember()>
        Public Property AncestorPerPieceRetail As Double
        <DataMember()>
        Public Property AncestorPerPieceRetailWithVAT As Double
        <DataMember()>
        Public Property AncestorPerPiecePurchase As Double
        <DataMember()>
        Public Property AncestorPerPiecePurchaseWithVAT As Double
        <DataMember()>
        Public Property AncestorPerPieceRetailInCurrency As Double
        <DataMember()>
        Public Property AncestorPerPieceRetailWithVATInCurrency As Double
        <DataMember()>
        Public Property AncestorPerPiecePurchaseInCurrency As Double
        <DataMember()>
        Public Property AncestorPerPiecePurchaseWithVATInCurrency As Double
        <DataMember()>
        Public Property PerPieceRetail As Double
        <DataMember()>
        Public Property PerPieceRetailWithVAT As Double
        <DataMember()>
        Public Property PerPiecePurchase As Double
        <DataMember()>
        Public Property PerPiecePurchaseWithVAT As Double
        <DataMember()>
        Public Property PerPieceRetailInCurrency As Double
        <DataMember()>
        Public Property PerPieceRetailWithVATInCurrency As Double
        <DataMember()>
        Public Property PerPiecePurchaseInCurrency As Double
        <DataMember()>
        Public Property PerPiecePurchaseWithVATInCurrency As Double
        <DataMember()>
        Public Property TotalRetail As Double
        <DataMember()>
        Public Property TotalRetailWithVAT As Double
        <DataMember()>
        Public Property TotalPurchase As Double
        <DataMember()>
        Public Property TotalPurchaseWithVAT As Double
        <DataMember()>
        Public Property TotalSurcharges As Double
        <DataMember()>
        Public Property TotalSurchargesWithVAT As Double
        <DataMember()>
        Public Property TotalSurchargesInCurrency As Double
        <DataMember()>
        Public Property TotalSurchargesWithVATInCurrency As Double

        ''' <summary>
        ''' No constructor here sets any of the discount fields, so they stay 0 until assigned
        ''' elsewhere.
        ''' </summary>
        <DataMember()>
        Public Property AncestorTotalDiscount As Double
        <DataMember()>
        Public Property TotalDiscount As Double
        <DataMember()>
        Public Property AncestorTotalDiscountInCurrency As Double
        <DataMember()>
        Public Property TotalDiscountInCurrency As Double
        <DataMember()>
        Public Property AncestorTotalDiscountInPercent As Double
        <DataMember()>
        Public Property TotalDiscountInPercent As Double

        <DataMember()>
        Public Property CurrencyID As Integer
        <DataMember()>
        Public Property CurrencyCode As String
        <DataMember()>
        Public Property CurrencyIDInCurrency As Integer
        <DataMember()>
        Public Property CurrencyCodeInCurrency As String
        <DataMember()>
        Public Property VATRate As Double
        <DataMember()>
        Public Property IsPriceAction As Boolean
        ''' <summary>
        ''' Initialized to an empty list, so objects built by the parameterless constructor or from
        ''' a Nothing source still expose a usable, empty list.
        ''' </summary>
        <DataMember()>
        Public Property Surcharges As List(Of Surcharge) = New List(Of Surcharge)

        Sub New()

        End Sub

        ''' <summary>
        ''' Builds a price that holds only the purchase totals and the currency code; all per-piece,
        ''' VAT rate and currency ID fields stay at 0 or Nothing, and Surcharges is a fresh empty
        ''' list.
        ''' </summary>
        Sub New(totalPurchase As Double, totalPurchaseWithVAT As Double, currencyCode As String)
            Me.TotalPurchase = totalPurchase
            Me.TotalPurchaseWithVAT = totalPurchaseWithVAT
            Me.CurrencyCode = currencyCode
            Me.Surcharges = New List(Of Surcharge)
        End Sub

        ''' <summary>
        ''' Converts an ERP price; when price is Nothing the body is skipped, and the object keeps
        ''' its defaults with an empty Surcharges list.
        ''' </summary>
        Sub New(price As ERP.Entities.Price)
            If price IsNot Nothing Then
                Me.ProductID = price.ProductID
                Me.BuyPrice = price.BuyPrice
                ' The Ancestor fields take the source's current per-piece values: a source
                ' PerPieceRetail of 10 gives both AncestorPerPieceRetail and PerPieceRetail a
                ' value of 10.
                Me.AncestorPerPieceRetail = price.PerPieceRetail
                Me.AncestorPerPieceRetailWithVAT = price.PerPieceRetailWithVAT
                Me.AncestorPerPiecePurchase = price.PerPiecePurchase
                Me.AncestorPerPiecePurchaseWithVAT = price.PerPiecePurchaseWithVAT
                Me.AncestorPerPieceRetailInCurrency = price.PerPieceRetailInCurrency
                Me.AncestorPerPieceRetailWithVATInCurrency = price.PerPieceRetailWithVATInCurrency
                Me.AncestorPerPiecePurchaseInCurrency = price.PerPiecePurchaseInCurrency
                Me.AncestorPerPiecePurchaseWithVATInCurrency = price.PerPiecePurchaseWithVATInCurrency
                Me.PerPieceRetail = price.PerPieceRetail
                Me.PerPieceRetailWithVAT = price.PerPieceRetailWithVAT
                Me.PerPiecePurchase = price.PerPiecePurchase
                Me.PerPiecePurchaseWithVAT = price.PerPiecePurchaseWithVAT
                Me.PerPieceRetailInCurrency = price.PerPieceRetailInCurrency
                Me.PerPieceRetailWithVATInCurrency = price.PerPieceRetailWithVATInCurrency
                Me.PerPiecePurchaseInCurrency = price.PerPiecePurchaseInCurrency
                Me.PerPiecePurchaseWithVATInCurrency = price.PerPiecePurchaseWithVATInCurrency
                Me.CurrencyID = price.CurrencyID
                Me.CurrencyCode = price.CurrencyCode
                Me.CurrencyIDInCurrency = price.CurrencyIDInCurrency
                Me.CurrencyCodeInCurrency = price.CurrencyCodeInCurrency
                Me.VATRate = price.VATRate
                Me.IsPriceAction = price.IsPriceAction
                ' Each source surcharge becomes a new WS Surcharge, so the resulting list is
                ' distinct from the source's list; the source list must not be Nothing.
                Me.Surcharges = price.Surcharges.Select(Function(x) New Surcharge(x)).ToList()
            End If
        End Sub

    End Class
End Namespace
