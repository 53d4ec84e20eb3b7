Namespace Entities
''' <summary>
''' A surcharge item of a Price: per-piece prices and the totals that Price sums.
''' </summary>
<Serializable()>
Public Class Surcharge
    Public Property GroupCode As String
    Public Property Name As String
    Public Property PurchasePrice As Double
    Public Property PurchasePriceWithVAT As Double
    Public Property PurchasePriceInCurrency As Double
    Public Property PurchasePriceWithVATInCurrency As Double
    ''' <summary>
    ''' No code here derives the totals from the per-piece prices, so each total holds only what the
    ''' caller stores in it.
    ''' </summary>
    Public Property TotalPurchasePrice As Double
    Public Property TotalPurchasePriceWithVAT As Double
    Public Property TotalPurchasePriceInCurrency As Double
    Public Property TotalPurchasePriceWithVATInCurrency As Double

    ''' <summary>
    ''' Only the two base-currency totals are set; the per-piece prices and currency totals stay 0,
    ''' and GroupCode and Name stay Nothing until assigned.
    ''' </summary>
    Public Sub New(ByVal totalPurchasePrice As Double, ByVal totalPurchasePriceWithVAT As Double)
        Me.TotalPurchasePrice = totalPurchasePrice
        Me.TotalPurchasePriceWithVAT = totalPurchasePriceWithVAT
    End Sub
End Class
End Namespace
