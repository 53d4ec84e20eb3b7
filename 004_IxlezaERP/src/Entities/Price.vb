' Holds one product's prices as a flat serializable record. It keeps an "ancestor" set and a
' current set of per-piece retail and purchase amounts, each in base and InCurrency form, with and
' without VAT, along with totals, currency identifiers, a VAT rate and a list of surcharges. The
' read-only properties recompute surcharge sums and discounts from the stored fields on every
' read, so they follow the latest assignments without any recalculation call. The constructor
' overloads differ only in which fields they fill. Each one creates a new Surcharges list, and any
' field a constructor does not take stays at 0, Nothing or False.
Namespace Entities
''' <summary>
''' The Serializable attribute lets .NET formatters persist the whole object graph, so that can only
''' succeed if every Surcharge held in the list is serializable too.
''' </summary>
<Serializable()>
Public Class Price
    Public Property ProductID As Integer
    Public Property BuyPrice As Double
    ''' <summary>
    ''' Most constructors that take per-piece prices copy the same argument into both an Ancestor
    ''' field and its current counterpart. The two sets therefore start equal and only diverge when
    ''' a caller assigns one side later or uses an overload that passes them separately.
    ''' </summary>
    Public Property AncestorPerPieceRetail As Double
    Public Property AncestorPerPieceRetailWithVAT As Double
    Public Property AncestorPerPiecePurchase As Double
    Public Property AncestorPerPiecePurchaseWithVAT As Double
    Public Property AncestorPerPieceRetailInCurrency As Double
    Public Property AncestorPerPieceRetailWithVATInCurrency As Double
    Public Property AncestorPerPiecePurchaseInCurrency As Double
    Public Property AncestorPerPiecePurchaseWithVATInCurrency As Double
    ''' <summary>
    ''' Among the constructors, only the overload with fourteen parameters fills
    ''' AncestorTotalPurchase and its WithVAT partner; otherwise a caller must assign them.
    ''' </summary>
    Public Property AncestorTotalPurchase As Double
    Public Property AncestorTotalPurchaseWithVAT As Double
    Public Property PerPieceRetail As Double
    Public Property PerPieceRetailWithVAT As Double
    Public Property PerPiecePurchase As Double
    Public Property PerPiecePurchaseWithVAT As Double
    Public Property PerPieceRetailInCurrency As Double
    Public Property PerPieceRetailWithVATInCurrency As Double
    Public Property PerPiecePurchaseInCurrency As Double
    Public Property PerPiecePurchaseWithVATInCurrency As Double
    ''' <summary>
    ''' No constructor sets TotalRetail or TotalRetailWithVAT, so they stay 0 until a caller assigns
    ''' them.
    ''' </summary>
    Public Property TotalRetail As Double
    Public Property TotalRetailWithVAT As Double
    Public Property TotalPurchase As Double
    Public Property TotalPurchaseWithVAT As Double
    ''' <summary>
    ''' Sums TotalPurchasePrice over the Surcharges list on every read. An empty list yields 0, and
    ''' so does a list that is Nothing, which can only happen when a caller assigns Nothing to the
    ''' public property. For example, two surcharges of 3.5 and 1.5 give 5.0.
    ''' </summary>
    Public ReadOnly Property TotalSurcharges As Double
        Get
            Dim total As Double = 0
            If Me.Surcharges IsNot Nothing Then
                For Each item In Me.Surcharges
                    total += item.TotalPurchasePrice
                Next
            End If
            Return total
        End Get
    End Property
    ''' <summary>
    ''' Same loop and Nothing guard as TotalSurcharges, but it sums each surcharge's WithVAT
    ''' purchase amount.
    ''' </summary>
    Public ReadOnly Property TotalSurchargesWithVAT As Double
        Get
            Dim total As Double = 0
            If Me.Surcharges IsNot Nothing Then
                For Each item In Me.Surcharges
                    total += item.TotalPurchasePriceWithVAT
                Next
            End If
            Return total
        End Get
    End Property
    ''' <summary>
    ''' Same loop and Nothing guard, summing each surcharge's InCurrency purchase amount.
    ''' </summary>
    Public ReadOnly Property TotalSurchargesInCurrency As Double
        Get
            Dim total As Double = 0
            If Me.Surcharges IsNot Nothing Then
                For Each item In Me.Surcharges
                    total += item.TotalPurchasePriceInCurrency
                Next
            End If
            Return total
        End Get
    End Property
    ''' <summary>
    ''' Same loop and Nothing guard, summing each surcharge's WithVAT InCurrency purchase amount.
    ''' </summary>
    Public ReadOnly Property TotalSurchargesWithVATInCurrency As Double
        Get
            Dim total As Double = 0
            If Me.Surcharges IsNot Nothing Then
                For Each item In Me.Surcharges
                    total += item.TotalPurchasePriceWithVATInCurrency
                Next
            End If
            Return total
        End Get
    End Property
    ''' <summary>
    ''' This is a per-piece difference, not a total over a quantity, and it subtracts retail from
    ''' purchase. Retail 100 and purchase 80 give -20, which has the opposite sign to
    ''' AncestorTotalDiscountInPercent, since that property subtracts the other way.
    ''' </summary>
    Public ReadOnly Property AncestorTotalDiscount As Double
        Get
            Return (AncestorPerPiecePurchase - AncestorPerPieceRetail)
        End Get
    End Property
    ''' <summary>
    ''' Same per-piece purchase-minus-retail difference as the ancestor version, taken from the
    ''' current fields. Retail 50 and purchase 45 give -5.
    ''' </summary>
    Public ReadOnly Property TotalDiscount As Double
        Get
            Return (PerPiecePurchase - PerPieceRetail)
        End Get
    End Property
    ''' <summary>
    ''' Purchase minus retail on the ancestor InCurrency per-piece fields, with no division, so zero
    ''' values simply give 0.
    ''' </summary>
    Public ReadOnly Property AncestorTotalDiscountInCurrency As Double
        Get
            Return (AncestorPerPiecePurchaseInCurrency - AncestorPerPieceRetailInCurrency)
        End Get
    End Property
    ''' <summary>
    ''' Purchase minus retail on the current InCurrency per-piece fields, computed on each read.
    ''' </summary>
    Public ReadOnly Property TotalDiscountInCurrency As Double
        Get
            Return (PerPiecePurchaseInCurrency - PerPieceRetailInCurrency)
        End Get
    End Property
    ''' <summary>
    ''' Gives how far purchase sits below retail, as a percentage of retail, rounded to one decimal.
    ''' Retail 120 and purchase 90 give (30/120)*100 = 25.0, and retail 30 with purchase 20 gives
    ''' 33.333…, which becomes 33.3. The retail &gt; 0 guard avoids dividing by zero or by a
    ''' negative base, so zero, negative or NaN retail returns 0. A purchase above retail gives a
    ''' negative percentage.
    ''' </summary>
    Public ReadOnly Property AncestorTotalDiscountInPercent As Double
        Get
            Dim discount As Double = 0
            If AncestorPerPieceRetail > 0 Then
                discount = ((AncestorPerPieceRetail - AncestorPerPiecePurchase) / AncestorPerPieceRetail) * 100
                ' With retail positive, NaN can still arise from a NaN purchase value or from an
                ' infinite retail value, since infinity divided by infinity is NaN; it is mapped
                ' to 0 before rounding.
                If Double.IsNaN(discount) Then
                    discount = 0
                End If
            End If
            ' Math.Round with no mode argument rounds midpoints to the even digit, so 12.25
            ' becomes 12.2 while 12.35 becomes 12.4.
            Return Math.Round(discount, 1)
        End Get
    End Property
    ''' <summary>
    ''' Same formula and guards as the ancestor percentage, applied to the current per-piece retail
    ''' and purchase. Retail 80 and purchase 60 give 25.0.
    ''' </summary>
    Public ReadOnly Property TotalDiscountInPercent As Double
        Get
            Dim discount As Double = 0
            If PerPieceRetail > 0 Then
                discount = ((PerPieceRetail - PerPiecePurchase) / PerPieceRetail) * 100
                If Double.IsNaN(discount) Then
                    discount = 0
                End If
            End If
            Return Math.Round(discount, 1)
        End Get
    End Property
    ''' <summary>
    ''' Only the overloads that take currency IDs set CurrencyID, CurrencyIDInCurrency and
    ''' CurrencyCodeInCurrency. Several others set only CurrencyCode and leave both IDs at 0.
    ''' </summary>
    Public Property CurrencyID As Integer
    Public Property CurrencyCode As String
    Public Property CurrencyIDInCurrency As Integer
    Public Property CurrencyCodeInCurrency As String
    ''' <summary>
    ''' VATRate is stored as given, and no property here applies it. The WithVAT amounts are
    ''' therefore not derived from it, and they stay consistent with it only if callers keep them
    ''' so.
    ''' </summary>
    Public Property VATRate As Double
    ''' <summary>
    ''' This flag is set only by the three overloads that end with it, and nothing in this class
    ''' reads it.
    ''' </summary>
    Public Property IsPriceAction As Boolean
    ''' <summary>
    ''' Public and settable, so a caller may replace the list or set it to Nothing; the four
    ''' surcharge totals check for Nothing before looping.
    ''' </summary>
    Public Property Surcharges As List(Of Surcharge)
    ''' <summary>
    ''' A parameterless constructor also lets serializers and object initializers create instances,
    ''' and here it still starts with an empty surcharge list.
    ''' </summary>
    Public Sub New()
        Surcharges = New List(Of Surcharge)
    End Sub
    ''' <summary>
    ''' Fills only the purchase totals and the currency code; per-piece prices stay 0, so both
    ''' discount percentages return 0.
    ''' </summary>
    Public Sub New(ByVal totalPurchase As Double, ByVal totalPurchaseWithVAT As Double, ByVal currencyCode As String)
        Me.TotalPurchase = totalPurchase
        Me.TotalPurchaseWithVAT = totalPurchaseWithVAT
        Me.CurrencyCode = currencyCode
        Surcharges = New List(Of Surcharge)
    End Sub
    ''' <summary>
    ''' Adds exactly one Surcharge built from the two surcharge amounts, so this overload starts
    ''' with a single list entry instead of an empty list.
    ''' </summary>
    Public Sub New(ByVal totalPurchase As Double, ByVal totalPurchaseWithVAT As Double, ByVal totalSurchargesPurchase As Double, ByVal totalSurchargesPurchaseWithVAT As Double, currencyCode As String)
        Me.TotalPurchase = totalPurchase
        Me.TotalPurchaseWithVAT = totalPurchaseWithVAT
        Me.CurrencyCode = currencyCode
        Surcharges = New List(Of Surcharge)
        Surcharges.Add(New Surcharge(totalSurchargesPurchase, totalSurchargesPurchaseWithVAT))
    End Sub
    ''' <summary>
    ''' Copies the same per-piece arguments into the ancestor and current fields. The total
    ''' arguments named InCurrency are stored in TotalPurchase and TotalPurchaseWithVAT, the fields
    ''' without that suffix. Base WithVAT per-piece fields and the retail WithVAT InCurrency fields
    ''' are not set.
    ''' </summary>
    Public Sub New(ByVal perPieceRetail As Double, ByVal perPieceRetailInCurrency As Double, ByVal perPiecePurchase As Double, ByVal perPiecePurchaseInCurrency As Double, ByVal perPiecePurchaseWithVATInCurrency As Double, ByVal totalPurchaseInCurrency As Double, ByVal totalPurchaseWithVATInCurrency As Double, ByVal currencyCode As String)
        Me.AncestorPerPieceRetail = perPieceRetail
        Me.AncestorPerPiecePurchase = perPiecePurchase
        Me.AncestorPerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.AncestorPerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.AncestorPerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.PerPieceRetail = perPieceRetail
        Me.PerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.PerPiecePurchase = perPiecePurchase
        Me.PerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.PerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.TotalPurchase = totalPurchaseInCurrency
        Me.TotalPurchaseWithVAT = totalPurchaseWithVATInCurrency
        Me.CurrencyCode = currencyCode
        Surcharges = New List(Of Surcharge)
    End Sub
    ''' <summary>
    ''' In this overload, PerPiecePurchase and PerPieceRetail take the ancestor InCurrency
    ''' arguments, while the current InCurrency fields get their own arguments.
    ''' AncestorPerPieceRetailInCurrency and PerPieceRetail therefore receive the same value. It is
    ''' also the only overload that fills the ancestor purchase totals.
    ''' </summary>
    Public Sub New(ByVal ancestorPerPieceRetail As Double, ByVal ancestorPerPieceRetailInCurrency As Double, ByVal ancestorPerPiecePurchase As Double, ByVal ancestorPerPiecePurchaseInCurrency As Double, ByVal ancestorPerPiecePurchaseWithVATInCurrency As Double, ByVal TotalPurchaseInCurrency As Double, ByVal TotalPurchaseWithVATInCurrency As Double, ByVal perPieceRetailInCurrency As Double, ByVal perPieceRetailWithVATInCurrency As Double, ByVal perPiecePurchaseInCurrency As Double, ByVal perPiecePurchaseWithVATInCurrency As Double, ByVal ancestorTotalPurchaseInCurrency As Double, ByVal ancestorTotalPurchaseWithVATInCurrency As Double, ByVal currencyCode As String)
        Me.AncestorPerPieceRetail = ancestorPerPieceRetail
        Me.AncestorPerPiecePurchase = ancestorPerPiecePurchase
        Me.AncestorPerPieceRetailInCurrency = ancestorPerPieceRetailInCurrency
        Me.AncestorPerPiecePurchaseInCurrency = ancestorPerPiecePurchaseInCurrency
        Me.AncestorPerPiecePurchaseWithVATInCurrency = ancestorPerPiecePurchaseWithVATInCurrency
        Me.PerPiecePurchase = ancestorPerPiecePurchaseInCurrency
        Me.PerPieceRetail = ancestorPerPieceRetailInCurrency
        Me.PerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.PerPieceRetailWithVATInCurrency = perPieceRetailWithVATInCurrency
        Me.PerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.PerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.TotalPurchase = TotalPurchaseInCurrency
        Me.TotalPurchaseWithVAT = TotalPurchaseWithVATInCurrency
        Me.AncestorTotalPurchase = ancestorTotalPurchaseInCurrency
        Me.AncestorTotalPurchaseWithVAT = ancestorTotalPurchaseWithVATInCurrency
        Me.CurrencyCode = currencyCode
        Surcharges = New List(Of Surcharge)
    End Sub
    ''' <summary>
    ''' Takes one set of per-piece prices and writes it into both the Ancestor and the current
    ''' fields. The ancestor and current discount properties therefore return equal values until a
    ''' caller changes one side.
    ''' </summary>
    Public Sub New(ByVal productID As Integer, ByVal buyPrice As Double, ByVal perPieceRetail As Double, ByVal perPieceRetailWithVAT As Double, ByVal perPiecePurchase As Double, ByVal perPiecePurchaseWithVAT As Double, ByVal perPieceRetailInCurrency As Double, ByVal perPieceRetailWithVATInCurrency As Double, ByVal perPiecePurchaseInCurrency As Double, ByVal perPiecePurchaseWithVATInCurrency As Double, ByVal vatRate As Double)
        Me.ProductID = productID
        Me.BuyPrice = buyPrice
        Me.AncestorPerPieceRetail = perPieceRetail
        Me.AncestorPerPieceRetailWithVAT = perPieceRetailWithVAT
        Me.AncestorPerPiecePurchase = perPiecePurchase
        Me.AncestorPerPiecePurchaseWithVAT = perPiecePurchaseWithVAT
        Me.AncestorPerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.AncestorPerPieceRetailWithVATInCurrency = perPieceRetailWithVATInCurrency
        Me.AncestorPerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.AncestorPerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.PerPieceRetail = perPieceRetail
        Me.PerPieceRetailWithVAT = perPieceRetailWithVAT
        Me.PerPiecePurchase = perPiecePurchase
        Me.PerPiecePurchaseWithVAT = perPiecePurchaseWithVAT
        Me.PerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.PerPieceRetailWithVATInCurrency = perPieceRetailWithVATInCurrency
        Me.PerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.PerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.VATRate = vatRate
        Surcharges = New List(Of Surcharge)
    End Sub
    ''' <summary>
    ''' This is the only overload that receives current and ancestor per-piece prices as separate
    ''' arguments, so the two sets can differ from the start. The current prices come first and the
    ''' ancestor ones follow. Because all of them are Double, swapping the groups at a call site
    ''' still compiles.
    ''' </summary>
    Public Sub New(ByVal productID As Integer, ByVal buyPrice As Double, ByVal perPieceRetail As Double, ByVal perPieceRetailWithVAT As Double, ByVal perPiecePurchase As Double, ByVal perPiecePurchaseWithVAT As Double, ByVal perPieceRetailInCurrency As Double, ByVal perPieceRetailWithVATInCurrency As Double, ByVal perPiecePurchaseInCurrency As Double, ByVal perPiecePurchaseWithVATInCurrency As Double, ByVal ancestorPerPieceRetail As Double, ByVal ancestorPerPieceRetailWithVAT As Double, ByVal ancestorPerPiecePurchase As Double, ByVal ancestorPerPiecePurchaseWithVAT As Double, ByVal ancestorPerPieceRetailInCurrency As Double, ByVal ancestorPerPieceRetailWithVATInCurrency As Double, ByVal ancestorPerPiecePurchaseInCurrency As Double, ByVal ancestorPerPiecePurchaseWithVATInCurrency As Double, ByVal vatRate As Double)
        Me.ProductID = productID
        Me.BuyPrice = buyPrice
        Me.AncestorPerPieceRetail = ancestorPerPieceRetail
        Me.AncestorPerPieceRetailWithVAT = ancestorPerPieceRetailWithVAT
        Me.AncestorPerPiecePurchase = ancestorPerPiecePurchase
        Me.AncestorPerPiecePurchaseWithVAT = ancestorPerPiecePurchaseWithVAT
        Me.AncestorPerPieceRetailInCurrency = ancestorPerPieceRetailInCurrency
        Me.AncestorPerPieceRetailWithVATInCurrency = ancestorPerPieceRetailWithVATInCurrency
        Me.AncestorPerPiecePurchaseInCurrency = ancestorPerPiecePurchaseInCurrency
        Me.AncestorPerPiecePurchaseWithVATInCurrency = ancestorPerPiecePurchaseWithVATInCurrency

        ' From here on, the current per-piece fields take the first group of arguments,
        ' independent of the ancestor values just assigned.
        Me.PerPieceRetail = perPieceRetail
        Me.PerPieceRetailWithVAT = perPieceRetailWithVAT
        Me.PerPiecePurchase = perPiecePurchase
        Me.PerPiecePurchaseWithVAT = perPiecePurchaseWithVAT
        Me.PerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.PerPieceRetailWithVATInCurrency = perPieceRetailWithVATInCurrency
        Me.PerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.PerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.VATRate = vatRate
        Surcharges = New List(Of Surcharge)
    End Sub

    ''' <summary>
    ''' Uses the same single-set copying as the other overloads but takes no ProductID or BuyPrice,
    ''' which stay 0. It records both currency ID and code pairs, the VAT rate and the flag.
    ''' </summary>
    Public Sub New(ByVal perPieceRetail As Double, ByVal perPieceRetailWithVAT As Double, ByVal perPiecePurchase As Double, ByVal perPiecePurchaseWithVAT As Double, ByVal perPieceRetailInCurrency As Double, ByVal perPieceRetailWithVATInCurrency As Double, ByVal perPiecePurchaseInCurrency As Double, ByVal perPiecePurchaseWithVATInCurrency As Double, ByVal currencyID As Integer, currencyCode As String, ByVal currencyIDInCurrency As Integer, currencyCodeInCurrency As String, ByVal vatRate As Double, ByVal isPriceAction As Boolean)
        Me.AncestorPerPieceRetail = perPieceRetail
        Me.AncestorPerPieceRetailWithVAT = perPieceRetailWithVAT
        Me.AncestorPerPiecePurchase = perPiecePurchase
        Me.AncestorPerPiecePurchaseWithVAT = perPiecePurchaseWithVAT
        Me.AncestorPerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.AncestorPerPieceRetailWithVATInCurrency = perPieceRetailWithVATInCurrency
        Me.AncestorPerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.AncestorPerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.PerPieceRetail = perPieceRetail
        Me.PerPieceRetailWithVAT = perPieceRetailWithVAT
        Me.PerPiecePurchase = perPiecePurchase
        Me.PerPiecePurchaseWithVAT = perPiecePurchaseWithVAT
        Me.PerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.PerPieceRetailWithVATInCurrency = perPieceRetailWithVATInCurrency
        Me.PerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.PerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.CurrencyID = currencyID
        Me.CurrencyCode = currencyCode
        Me.CurrencyIDInCurrency = currencyIDInCurrency
        Me.CurrencyCodeInCurrency = currencyCodeInCurrency
        Me.VATRate = vatRate
        Me.IsPriceAction = isPriceAction
        Surcharges = New List(Of Surcharge)
    End Sub
    ''' <summary>
    ''' Same as the previous overload with ProductID added, while BuyPrice stays 0. Its parameters
    ''' match the next overload except for the missing buyPrice, so leaving that one Double out of a
    ''' call selects this overload without any compile error.
    ''' </summary>
    Public Sub New(ByVal productID As Integer, ByVal perPieceRetail As Double, ByVal perPieceRetailWithVAT As Double, ByVal perPiecePurchase As Double, ByVal perPiecePurchaseWithVAT As Double, ByVal perPieceRetailInCurrency As Double, ByVal perPieceRetailWithVATInCurrency As Double, ByVal perPiecePurchaseInCurrency As Double, ByVal perPiecePurchaseWithVATInCurrency As Double, ByVal currencyID As Integer, currencyCode As String, ByVal currencyIDInCurrency As Integer, currencyCodeInCurrency As String, ByVal vatRate As Double, ByVal isPriceAction As Boolean)
        Me.ProductID = productID
        Me.AncestorPerPieceRetail = perPieceRetail
        Me.AncestorPerPieceRetailWithVAT = perPieceRetailWithVAT
        Me.AncestorPerPiecePurchase = perPiecePurchase
        Me.AncestorPerPiecePurchaseWithVAT = perPiecePurchaseWithVAT
        Me.AncestorPerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.AncestorPerPieceRetailWithVATInCurrency = perPieceRetailWithVATInCurrency
        Me.AncestorPerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.AncestorPerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.PerPieceRetail = perPieceRetail
        Me.PerPieceRetailWithVAT = perPieceRetailWithVAT
        Me.PerPiecePurchase = perPiecePurchase
        Me.PerPiecePurchaseWithVAT = perPiecePurchaseWithVAT
        Me.PerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.PerPieceRetailWithVATInCurrency = perPieceRetailWithVATInCurrency
        Me.PerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.PerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.CurrencyID = currencyID
        Me.CurrencyCode = currencyCode
        Me.CurrencyIDInCurrency = currencyIDInCurrency
        Me.CurrencyCodeInCurrency = currencyCodeInCurrency
        Me.VATRate = vatRate
        Me.IsPriceAction = isPriceAction
        Surcharges = New List(Of Surcharge)
    End Sub
    ''' <summary>
    ''' The fullest of the single-set overloads, filling ProductID, BuyPrice, both currency pairs,
    ''' the VAT rate and the flag. Like every overload except the one that takes surcharge totals,
    ''' it ends with an empty Surcharges list, so all four surcharge totals read 0 until items are
    ''' added.
    ''' </summary>
    Public Sub New(ByVal productID As Integer, ByVal buyPrice As Double, ByVal perPieceRetail As Double, ByVal perPieceRetailWithVAT As Double, ByVal perPiecePurchase As Double, ByVal perPiecePurchaseWithVAT As Double, ByVal perPieceRetailInCurrency As Double, ByVal perPieceRetailWithVATInCurrency As Double, ByVal perPiecePurchaseInCurrency As Double, ByVal perPiecePurchaseWithVATInCurrency As Double, ByVal currencyID As Integer, currencyCode As String, ByVal currencyIDInCurrency As Integer, currencyCodeInCurrency As String, ByVal vatRate As Double, ByVal isPriceAction As Boolean)
        Me.ProductID = productID
        Me.BuyPrice = buyPrice
        Me.AncestorPerPieceRetail = perPieceRetail
        Me.AncestorPerPieceRetailWithVAT = perPieceRetailWithVAT
        Me.AncestorPerPiecePurchase = perPiecePurchase
        Me.AncestorPerPiecePurchaseWithVAT = perPiecePurchaseWithVAT
        Me.AncestorPerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.AncestorPerPieceRetailWithVATInCurrency = perPieceRetailWithVATInCurrency
        Me.AncestorPerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.AncestorPerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.PerPieceRetail = perPieceRetail
        Me.PerPieceRetailWithVAT = perPieceRetailWithVAT
        Me.PerPiecePurchase = perPiecePurchase
        Me.PerPiecePurchaseWithVAT = perPiecePurchaseWithVAT
        Me.PerPieceRetailInCurrency = perPieceRetailInCurrency
        Me.PerPieceRetailWithVATInCurrency = perPieceRetailWithVATInCurrency
        Me.PerPiecePurchaseInCurrency = perPiecePurchaseInCurrency
        Me.PerPiecePurchaseWithVATInCurrency = perPiecePurchaseWithVATInCurrency
        Me.CurrencyID = currencyID
        Me.CurrencyCode = currencyCode
        Me.CurrencyIDInCurrency = currencyIDInCurrency
        Me.CurrencyCodeInCurrency = currencyCodeInCurrency
        Me.VATRate = vatRate
        Me.IsPriceAction = isPriceAction
        Surcharges = New List(Of Surcharge)
    End Sub

End Class
End Namespace
