' Holds a basket as a list of BasketContentItem objects. Every total, count, promo-code list,
' product-ID list and CSV export is derived from that list each time it is read. Nothing is
' cached, so each property walks Items again and reflects the list's current contents, including
' changes made through the Items setter or directly to the list. The price totals read each item's
' Price, so every item must have one set before a total is requested. An empty list gives 0 for
' every total and count.
Imports Ixleza.ERP.Entities.Seo

Namespace Entities
<Serializable()> _
Public Class BasketContent
#Region "Vars"
    Private _Items As List(Of BasketContentItem)
#End Region
#Region "Enums"
    Public Enum ImportType
        Type1 = 1
        Type2 = 2
        Type3 = 3
    End Enum
#End Region
#Region "Useful Functions"
    ''' <summary>
    ''' Writes one line per item for the two basket CSV download types, and any other type yields an
    ''' empty string. GroupCode A1 with Amount 2.5 gives "A1;2.5", and the manufacturer variant
    ''' gives "A1;M;2.5". Double.ToString follows the current culture, so the decimal separator can
    ''' differ between cultures.
    ''' </summary>
    Public Function GetCSVString(type As Download.DownloadTypes) As String
        Dim sb As New System.Text.StringBuilder()

        If type = Download.DownloadTypes.BasketCSVCodeAmount Then
            For Each item As BasketContentItem In Me.Items
                sb.AppendLine(item.GroupCode + ";" + item.Amount.ToString())
            Next
        End If

        If type = Download.DownloadTypes.BasketCSVCodeManuAmount Then
            For Each item As BasketContentItem In Me.Items
                sb.AppendLine(item.GroupCode + ";" + item.Manufacturer + ";" + item.Amount.ToString())
            Next
        End If

        Return sb.ToString()
    End Function
#End Region
#Region "Properties"
    ''' <summary>
    ''' Adds each item's TotalPurchase plus its TotalSurcharges, so items of 10 + 1 and 20 + 0 sum
    ''' to 31. The totals below follow the same pattern, only swapping the Price fields or filtering
    ''' which items count.
    ''' </summary>
    Public ReadOnly Property TotalPurchasePrice As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                val += Item.Price.TotalPurchase + Item.Price.TotalSurcharges
            Next

            Return val
        End Get
    End Property
    Public ReadOnly Property TotalPurchasePriceWithoutPromo As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                ' The = comparison with "" in Visual Basic also matches Nothing, so items created
                ' without a promo code are counted here.
                If Item.PromoCode = "" Then
                    val += Item.Price.TotalPurchase + Item.Price.TotalSurcharges
                End If
            Next

            Return val
        End Get
    End Property
    Public ReadOnly Property TotalPurchasePriceWithVAT As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                val += Item.Price.TotalPurchaseWithVAT + Item.Price.TotalSurchargesWithVAT
            Next

            Return val
        End Get
    End Property
    Public ReadOnly Property TotalPurchasePriceWithVATWithoutPromo As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                If Item.PromoCode = "" Then
                    val += Item.Price.TotalPurchaseWithVAT + Item.Price.TotalSurchargesWithVAT
                End If
            Next

            Return val
        End Get
    End Property
    ''' <summary>
    ''' Only the base switches to TotalRetail; the surcharges are the same TotalSurcharges used in
    ''' the purchase totals.
    ''' </summary>
    Public ReadOnly Property TotalRetailPrice As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                val += Item.Price.TotalRetail + Item.Price.TotalSurcharges
            Next

            Return val
        End Get
    End Property
    Public ReadOnly Property TotalRetailPriceWithVAT As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                val += Item.Price.TotalRetailWithVAT + Item.Price.TotalSurchargesWithVAT
            Next

            Return val
        End Get
    End Property

    ''' <summary>
    ''' Uses the ancestor purchase price as the base but still adds the item's own surcharges.
    ''' </summary>
    Public ReadOnly Property TotalAncestorPurchasePrice As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                val += Item.Price.AncestorTotalPurchase + Item.Price.TotalSurcharges
            Next

            Return val
        End Get
    End Property
    Public ReadOnly Property TotalAncestorPurchasePriceWithVAT As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                val += Item.Price.AncestorTotalPurchaseWithVAT + Item.Price.TotalSurchargesWithVAT
            Next

            Return val
        End Get
    End Property
    ''' <summary>
    ''' Filters on Item.Type. An item whose Type is neither Product nor Service is left out of both
    ''' the product and the service totals, but still counts in the unfiltered totals.
    ''' </summary>
    Public ReadOnly Property TotalProductPurchasePrice As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                If Item.Type = CatalogItem.Types.Product Then
                    val += Item.Price.TotalPurchase + Item.Price.TotalSurcharges
                End If
            Next

            Return val
        End Get
    End Property
    Public ReadOnly Property TotalProductPurchasePriceWithVAT As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                If Item.Type = CatalogItem.Types.Product Then
                    val += Item.Price.TotalPurchaseWithVAT + Item.Price.TotalSurchargesWithVAT
                End If
            Next

            Return val
        End Get
    End Property
    Public ReadOnly Property TotalServicePurchasePrice As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                If Item.Type = CatalogItem.Types.Service Then
                    val += Item.Price.TotalPurchase + Item.Price.TotalSurcharges
                End If
            Next

            Return val
        End Get
    End Property
    Public ReadOnly Property TotalServicePurchasePriceWithVAT As Double
        Get
            Dim val As Double = 0

            For Each Item As BasketContentItem In Me.Items
                If Item.Type = CatalogItem.Types.Service Then
                    val += Item.Price.TotalPurchaseWithVAT + Item.Price.TotalSurchargesWithVAT
                End If
            Next

            Return val
        End Get
    End Property
    ''' <summary>
    ''' Counts only Product items, while ItemsCount counts every item whatever its Type.
    ''' </summary>
    Public ReadOnly Property ProductItemsCount As Double
        Get
            Dim count As Double = 0

            For Each Item As BasketContentItem In Me.Items
                If Item.Type = CatalogItem.Types.Product Then
                    count += 1
                End If
            Next

            Return count
        End Get
    End Property
    Public ReadOnly Property ItemsCount As Double
        Get
            Return Me.Items.Count
        End Get
    End Property
    ''' <summary>
    ''' Uses the same empty-or-Nothing promo test as the price totals, so ItemsCount minus this
    ''' value gives the number of items that carry a promo code.
    ''' </summary>
    Public ReadOnly Property ItemsCountWithoutPromo As Double
        Get
            Dim count As Integer = 0

            For Each Item As BasketContentItem In Me.Items
                If Item.PromoCode = "" Then
                    count += 1
                End If
            Next

            Return count
        End Get
    End Property
    ''' <summary>
    ''' Maps item ID to promo code, leaving out items without a code. Dictionary.Add throws
    ''' ArgumentException if two coded items share an ID.
    ''' </summary>
    Public ReadOnly Property UsedPromoCodes As Dictionary(Of Integer, String)
        Get
            Dim list As New Dictionary(Of Integer, String)

            For Each Item As BasketContentItem In Me.Items
                If Not String.IsNullOrEmpty(Item.PromoCode) Then
                    list.Add(Item.ID, Item.PromoCode)
                End If
            Next

            Return list
        End Get
    End Property
    ''' <summary>
    ''' Flattens each item's ProductID followed by the keys of its PreselectedProductIDs, keeping
    ''' order and duplicates. ProductID 5 with preselected keys 7 and 9, then another item with
    ''' ProductID 5, gives 5, 7, 9, 5. PreselectedProductIDs must not be Nothing.
    ''' </summary>
    Public ReadOnly Property ProductIDsWithSuppliers As List(Of Integer)
        Get
            Dim list As New List(Of Integer)

            For Each Item As BasketContentItem In Me.Items
                list.Add(Item.ProductID)

                For Each supplier As KeyValuePair(Of Integer, String) In Item.PreselectedProductIDs
                    list.Add(supplier.Key)
                Next
            Next

            Return list
        End Get
    End Property
    ''' <summary>
    ''' The setter replaces the whole list, so assigning Nothing makes every total and count throw
    ''' when read.
    ''' </summary>
    Public Property Items() As List(Of BasketContentItem)
        Get
            Return _Items
        End Get
        Set(ByVal value As List(Of BasketContentItem))
            _Items = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Starts with an empty list, so every total and count is 0 before anything is added.
    ''' </summary>
    Public Sub New()
        Me.Items = New List(Of BasketContentItem)
    End Sub
End Class
End Namespace
