' Service-side copy of one surcharge, with its group code, its name and its purchase price with
' and without VAT in both currencies; Price builds these from ERP surcharges through the copy
' constructor.
Imports System.Runtime.Serialization

Namespace Entities.WS
    <DataContract(Name:="Surcharge")>
    Public Class Surcharge

        <DataMember()>
        Public Property GroupCode As String
        <DataMember()>
        Public Property Name As String

        <DataMember()>
        Public Property PurchasePrice As Double
        <DataMember()>
        Public Property PurchasePriceWithVAT As Double
        <DataMember()>
        Public Property PurchasePriceInCurrency As Double
        <DataMember()>
        Public Property PurchasePriceWithVATInCurrency As Double

        Sub New()

        End Sub

        ''' <summary>
        ''' Sets only the base-currency purchase prices; the names stay Nothing and the currency
        ''' amounts stay 0.
        ''' </summary>
        Sub New(purchasePrice As Double, purchasePriceWithVAT As Double)
            Me.PurchasePrice = purchasePrice
            Me.PurchasePriceWithVAT = purchasePriceWithVAT
        End Sub

        ''' <summary>
        ''' Unlike the Price and StockState converters, this one has no Nothing check, so surcharge
        ''' must be non-null.
        ''' </summary>
        Sub New(surcharge As ERP.Entities.Surcharge)
            Me.GroupCode = surcharge.GroupCode
            Me.Name = surcharge.Name
            Me.PurchasePrice = surcharge.PurchasePrice
            Me.PurchasePriceWithVAT = surcharge.PurchasePriceWithVAT
            Me.PurchasePriceInCurrency = surcharge.PurchasePriceInCurrency
            Me.PurchasePriceWithVATInCurrency = surcharge.PurchasePriceWithVATInCurrency
        End Sub

    End Class
End Namespace
