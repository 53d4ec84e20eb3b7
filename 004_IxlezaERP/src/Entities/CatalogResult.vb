' Holds the result of one catalog query: the catalog items, per-manufacturer counts, paging
' figures and the TecDoc filter set, with selected members serialised through DataContract.
' Callers fill Items, then reshape it in place with Sort, Filter, DistinctQuality, Combine and
' AddOtherBlankTecDocArticles, and each of these replaces or edits that one list. Manufacturers is
' derived from Items: Filter rebuilds it and Combine adds to its counts. Positions and tracking
' codes are written per item in the current list order, so calling them after sorting and
' filtering makes them match the shown order. Derived properties such as AllProductIDs and
' DorvoniaOEGroups are recomputed on every read.
Imports System.Runtime.Serialization

Namespace Entities
<DataContract()>
Public Class CatalogResult

#Region "Enums"

    Public Enum ViewModes
        _NA = -1
        Catalog = 0
        List = 1
        Tiles = 2
        CompareTiles = 3
    End Enum

    Public Enum Sorting
        ''' <summary>
        ''' Sort treats _NA as "keep the current order", but the searched-code promotion still runs
        ''' and SortedBy is still set to _NA.
        ''' </summary>
        _NA = -1 '- for internal usage
        [Default] = 0
        Code = 1
        Manufacturer = 2
        Name = 3
        OnStock = 4
        OnStockPriceAsc = 5
        PriceAsc = 6
        PriceDesc = 7
    End Enum
#End Region

#Region "Properties"

    ''' <summary>
    ''' Serialised even though it is private, and exposed read-only through TecDocFilters. Only the
    ''' parameterless constructor and SetTecDocFilters assign it, so an instance built from the
    ''' web-service result has Nothing here until SetTecDocFilters runs.
    ''' </summary>
    <DataMember()>
    Private _tecDocFilters As Ixleza.ERP.Entities.TecDoc.Filters

    <DataMember()>
    Public Property SortedBy() As Sorting
    ''' <summary>
    ''' IsLastPage and IsFiltrated carry no DataMember attribute, so they are not part of the
    ''' serialised contract. IsFiltrated is only ever set to True by the Filter overloads and is
    ''' never reset there.
    ''' </summary>
    Public Property IsLastPage As Boolean
    Public Property IsFiltrated As Boolean

    <DataMember()>
    Public Property OverlimitSearchItemsCount As Integer

    <DataMember()>
    Public Property MaxItemsLimit As Integer

    <DataMember()>
    Public Property AreThereHiddenGroups As Boolean

    ''' <summary>
    ''' Kolik ma byt C a  kolik P. V tomto pripade je nutne z vyslednemu dataset vzit vsechny produkty ale mohou se dale stranky vytvaret jinak jen pokud je nastavena zacatecni hranice pro zacatek prvni page.
    ''' Napriklad pokud je nastaveno ze prvni stranka muze mit 2 produkty muze se vyhodit chyba SQL kdy vytvarene page jsou prazdne protoze C je 2 a P je 14.
    ''' P4 C2 P12 C2 P12 ... apod. (start index je 14-offset)
    ''' </summary>
    Public Property IsDistinctQualityApplied As Boolean
    ''' <summary>
    ''' This is the total that NextPageItemCount measures the remaining page size against.
    ''' </summary>
    <DataMember()>
    Public Property OriginalItemsCount As Integer

    ''' <summary>
    ''' Pokud je to first page tak to je 0 a vyjadruje to stripped items a pokud je to druha a vys tak to je originalni originalItemsCount z prvni page + offset stripped items (originalItemsCount se v datasetu prvni page snizi podle stripped Items do originalItemsCount z prvni page)! (je to vlastně index prvne nove page v originaly poctu page itemu)
    ''' </summary>
    Public Property PageItemsCountOffset As Integer

    ''' <summary>
    ''' Ze vzorniho puvodniho poctu se odecte predesly offset a vraci se offset k dispozici (vyse k dispozici) pro aktualne nacitanou page.
    ''' Radeji vracime poradne resolvnuty pocet produktu na page a nepredavame do PB offset.
    ''' </summary>
    Public ReadOnly Property NextPageItemCount() As Integer
        Get
            ' The page size is fixed at 16. With OriginalItemsCount 40 and offset 16, 32 <= 40
            ' gives a full 16. With offset 32, 48 > 40, so the last page gets 40 - 32 = 8. When
            ' the offset equals the count the result is 0.
            If PageItemsCountOffset + 16 <= OriginalItemsCount Then
                Return 16
            End If
            Return OriginalItemsCount - PageItemsCountOffset
        End Get
    End Property

    <DataMember()>
    Public Property Manufacturers() As List(Of ProductsManufacturers)

    Public ReadOnly Property SortedManufacturers() As List(Of ProductsManufacturers)
        Get
            ' Returns a new list ordered by name on each read, so the stored Manufacturers order
            ' is left unchanged.
            Return Manufacturers.OrderBy(Function(x) x.Name).ToList
        End Get
    End Property

    ''' <summary>
    ''' Catalog items
    ''' </summary>
    <DataMember()>
    Public Property Items() As List(Of CatalogItem)


    ''' <summary>
    ''' Vrati VSECHNA vysledna (v ramci intersectu) ID produktu v sorted poradi (kvuli subkatalogum).
    ''' </summary>
    Public ReadOnly Property AllProductIDs() As List(Of Integer)
        Get
            ' Flattens each item's SortedProductIDs in the current Items order. After Sort, the
            ' IDs therefore follow the display order. IDs shared by several items are kept once
            ' per item.
            Dim l As New List(Of Integer)
            For Each i As CatalogItem In Items
                For Each j As SortedID In i.SortedProductIDs
                    l.Add(j.ID)
                Next
            Next
            Return l
        End Get
    End Property
    Public Property LoadPerformance() As List(Of CatalogLoadPerformanceItem)
    Public ReadOnly Property ItemsWithGroupID() As List(Of CatalogItem)
        Get
            ' Only the value -1 is excluded, so any other GroupID, including other negative
            ' values, is included.
            Return Items.FindAll(Function(x) x.GroupID <> -1)
        End Get
    End Property
    Public ReadOnly Property TecDocFilters() As Ixleza.ERP.Entities.TecDoc.Filters
        Get
            Return _tecDocFilters
        End Get
    End Property
    Public ReadOnly Property DorvoniaOEGroups() As Ixleza.ERP.Entities.Dorvonia.OEGroups
        Get
            ' A new OEGroups is built on every read, so changes made to the returned groups are
            ' not kept by this result.
            Dim oegroups As New Ixleza.ERP.Entities.Dorvonia.OEGroups
            For Each catalog_item In Items
                ' There is one group per OE and manufacturer pair. The first item found supplies
                ' ID, GroupID and Name, and the count covers only items with a GroupID other than
                ' -1 and the same Dorvonia ID.
                If Not oegroups.Items.Exists(Function(x) x.OE = catalog_item.DorvoniaItem.OE AndAlso x.ManufacturerName = catalog_item.DorvoniaItem.ManufacturerName) Then
                    ' For example, two items that share OE and manufacturer but have different
                    ' Dorvonia IDs form one group. Its ID, GroupID and count all come from the
                    ' first of the two.
                    oegroups.Items.Add(New Ixleza.ERP.Entities.Dorvonia.OEGroupItem(catalog_item.DorvoniaItem.ID, catalog_item.GroupID, catalog_item.DorvoniaItem.OE, catalog_item.Name, catalog_item.DorvoniaItem.ManufacturerName, ItemsWithGroupID.FindAll(Function(x) x.DorvoniaItem.ID = catalog_item.DorvoniaItem.ID).Count))
                End If
            Next
            Return oegroups
        End Get
    End Property


#End Region

#Region "Functions"

    ''' <summary>
    ''' All collections start empty, so Sort, Filter and the derived properties can iterate at once.
    ''' MaxItemsLimit starts at -1 instead of the Integer default of 0.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        SortedBy = Sorting.Default
        AreThereHiddenGroups = False
        IsFiltrated = False
        Manufacturers = New List(Of ProductsManufacturers)
        Items = New List(Of CatalogItem)
        LoadPerformance = New List(Of CatalogLoadPerformanceItem)
        _tecDocFilters = New Ixleza.ERP.Entities.TecDoc.Filters
        IsDistinctQualityApplied = False
        MaxItemsLimit = -1
    End Sub

    ''' <summary>
    ''' This constructor does not chain to the parameterless one. SortedBy stays at its zero value
    ''' (Default), MaxItemsLimit is 0, and LoadPerformance and the TecDoc filters remain Nothing.
    ''' Each web-service item is mapped to a CatalogItem, with Nothing passed for two of the
    ''' constructor arguments.
    ''' </summary>
    Public Sub New(ByVal catalogResult As Ixleza.ERP.Entities.WS.CatalogResult)
        Manufacturers = (From i In catalogResult.Manufacturers Select New Entities.ProductsManufacturers(i.ID, i.Name, i.ProductsCount)).ToList()
        Items = (From i In catalogResult.Items Select New CatalogItem(i.GroupID, i.GroupCode, i.ProductCode, i.Name, i.Manufacturer, i.ShortDescription, i.MinimumOrder, i.IsAction, i.IsNew, i.IsSale, Nothing, i.CrossSource, Nothing)).ToList()
    End Sub

    ''' <summary>
    ''' Sort catalog
    ''' </summary>
    Public Sub Sort(ByVal sortBy As Sorting, ByVal areDeliveryTimesEnabled As Boolean, ByVal searchedBy As String, ByVal preferProductsWithCodeStartingWithSearchedPhrase As Boolean, ByVal groupPriorityTakePrecedenceOverDistributionStockStateInSorting As Boolean, ByVal areFlaggedProductsOnTop As Boolean)
        ' In the Default mode, the delivery-time flag wins over the group-priority flag; the last
        ' branch applies when neither is set. Every key after the first is a ThenBy, and LINQ
        ' ordering is stable, so items that tie on all keys keep their previous relative order.
        Select Case sortBy
            Case Sorting.Default
                If areDeliveryTimesEnabled Then
                    If areFlaggedProductsOnTop Then
                        ' Ordering: flagged new/action/sale items first, then the fastest delivery
                        ' in hours (no delivery times counts as Integer.MaxValue, so last), then
                        ' higher group priority, then distribution stock. In the
                        ' distribution-stock key, the Nothing arm of If takes the Boolean type and
                        ' becomes False. Items without stocks therefore tie with zero stock, and
                        ' the final "has stocks" key orders those two apart.
                        Items = Items.OrderByDescending(Function(x) x.IsNew Or x.IsAction Or x.IsSale).ThenBy(Function(x) If(x.DeliveryTimes IsNot Nothing, x.DeliveryTimes.GetFastersHours, Integer.MaxValue)).ThenByDescending(Function(x) x.GroupPriority).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.DistributionAmount > 0, Nothing)).ThenByDescending(Function(x) x.Stocks IsNot Nothing).ToList
                    Else
                        ' Same keys as the flagged variant, without pulling new/action/sale items
                        ' to the top.
                        Items = Items.OrderBy(Function(x) If(x.DeliveryTimes IsNot Nothing, x.DeliveryTimes.GetFastersHours, Integer.MaxValue)).ThenByDescending(Function(x) x.GroupPriority).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.DistributionAmount > 0, Nothing)).ThenByDescending(Function(x) x.Stocks IsNot Nothing).ToList
                    End If
                ElseIf groupPriorityTakePrecedenceOverDistributionStockStateInSorting Then
                    If areFlaggedProductsOnTop Then
                        ' Main-stock availability ranks first, then other stocks. Group priority
                        ' comes before distribution stock here, which is the only difference from
                        ' the ordinary branch below.
                        Items = Items.OrderByDescending(Function(x) x.IsNew Or x.IsAction Or x.IsSale).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.MainStock.Amount > 0, Nothing)).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.OtherStocksTotalAmount > 0, Nothing)).ThenByDescending(Function(x) x.GroupPriority).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.DistributionAmount > 0, Nothing)).ThenByDescending(Function(x) x.Stocks IsNot Nothing).ToList
                    Else
                        Items = Items.OrderByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.MainStock.Amount > 0, Nothing)).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.OtherStocksTotalAmount > 0, Nothing)).ThenByDescending(Function(x) x.GroupPriority).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.DistributionAmount > 0, Nothing)).ThenByDescending(Function(x) x.Stocks IsNot Nothing).ToList
                    End If
                Else
                    'Ordinary filter without delivery, but with distribution in stock state
                    If areFlaggedProductsOnTop Then
                        Items = Items.OrderByDescending(Function(x) x.IsNew Or x.IsAction Or x.IsSale).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.MainStock.Amount > 0, Nothing)).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.OtherStocksTotalAmount > 0, Nothing)).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.DistributionAmount > 0, Nothing)).ThenByDescending(Function(x) x.GroupPriority).ThenByDescending(Function(x) x.Stocks IsNot Nothing).ToList
                    Else
                        ' Group priority ranks after main, other and distribution stock
                        ' availability, so it only orders items with equal availability.
                        Items = Items.OrderByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.MainStock.Amount > 0, Nothing)).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.OtherStocksTotalAmount > 0, Nothing)).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.DistributionAmount > 0, Nothing)).ThenByDescending(Function(x) x.GroupPriority).ThenByDescending(Function(x) x.Stocks IsNot Nothing).ToList
                    End If
                End If
            Case Sorting.Code
                ' Orders by GroupCode, not by ProductCode.
                Items = Items.OrderBy(Function(x) x.GroupCode).ToList
            Case Sorting.Manufacturer
                Items = Items.OrderBy(Function(x) x.Manufacturer).ToList
            Case Sorting.Name
                Items = Items.OrderBy(Function(x) x.Name).ToList
            Case Sorting.OnStock
                ' Orders by the actual amounts rather than by in-stock flags, so a larger main
                ' stock ranks higher. Items without stocks get Double.MinValue on every key and
                ' fall to the end.
                Items = Items.OrderByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.MainStock.Amount, Double.MinValue)).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.OtherStocksTotalAmount, Double.MinValue)).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.DistributionAmount, Double.MinValue)).ToList
            Case Sorting.OnStockPriceAsc
                ' Items are grouped into availability tiers first, then ordered by cheapest
                ' per-piece purchase price within a tier. A missing LowestPrice counts as
                ' Double.MaxValue, so unpriced items go last within their tier.
                Items = Items.OrderByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.MainStock.Amount > 0, Nothing)).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.OtherStocksTotalAmount > 0, Nothing)).ThenByDescending(Function(x) If(x.Stocks IsNot Nothing, x.Stocks.DistributionAmount > 0, Nothing)).ThenBy(Function(x) If(x.LowestPrice IsNot Nothing, x.LowestPrice.PerPiecePurchase, Double.MaxValue)).ToList
            Case Sorting.PriceAsc
                Items = Items.OrderBy(Function(x) If(x.LowestPrice IsNot Nothing, x.LowestPrice.PerPiecePurchase, Double.MaxValue)).ToList
            Case Sorting.PriceDesc
                ' Descending order uses HighestPrice, not LowestPrice. A missing price maps to
                ' Double.MinValue, so those items end up last.
                Items = Items.OrderByDescending(Function(x) If(x.HighestPrice IsNot Nothing, x.HighestPrice.PerPiecePurchase, Double.MinValue)).ToList
            Case Sorting._NA

        End Select

        'Preferuje a vytahne nahoru kody které začinájú rovnaké ako hĺadaný výraz
        If searchedBy <> "" Then
            ' The search text and each GroupCode are lower-cased and passed through CodeToCodePair
            ' before comparing, using a prefix match or an exact match depending on the flag.
            ' GroupCode matches take precedence. TecDoc CodePair matches are promoted only when no
            ' GroupCode matches.
            Dim isSearchedExist = False
            Dim isSearchedCodePairExist = False
            If preferProductsWithCodeStartingWithSearchedPhrase Then
                isSearchedExist = Items.Exists(Function(x) Ixleza.ERP.Catalogs.Connector.CodeToCodePair(x.GroupCode.ToLower).StartsWith(Ixleza.ERP.Catalogs.Connector.CodeToCodePair(searchedBy.ToLower)))
                ' The item's CodePair is only lower-cased, not passed through CodeToCodePair, and
                ' is compared with the converted search text. Items whose CodePair is Nothing are
                ' dropped first so the comparison never runs on them.
                isSearchedCodePairExist = Items.Where(Function(x) x.TecDocItem.CodePair IsNot Nothing).ToList().Exists(Function(x) x.TecDocItem.CodePair.ToLower.StartsWith(Ixleza.ERP.Catalogs.Connector.CodeToCodePair(searchedBy.ToLower)))
            Else
                isSearchedExist = Items.Exists(Function(x) Ixleza.ERP.Catalogs.Connector.CodeToCodePair(x.GroupCode.ToLower) = Ixleza.ERP.Catalogs.Connector.CodeToCodePair(searchedBy.ToLower))
                isSearchedCodePairExist = Items.Where(Function(x) x.TecDocItem.CodePair IsNot Nothing).ToList().Exists(Function(x) x.TecDocItem.CodePair.ToLower = Ixleza.ERP.Catalogs.Connector.CodeToCodePair(searchedBy.ToLower))
            End If
            If isSearchedExist Then
                Dim sortedItems As New List(Of CatalogItem)
                Dim sortedItemsRaw As List(Of CatalogItem)
                If preferProductsWithCodeStartingWithSearchedPhrase Then
                    sortedItemsRaw = Items.FindAll(Function(x) Ixleza.ERP.Catalogs.Connector.CodeToCodePair(x.GroupCode.ToLower).StartsWith(Ixleza.ERP.Catalogs.Connector.CodeToCodePair(searchedBy.ToLower)))
                Else
                    sortedItemsRaw = Items.FindAll(Function(x) Ixleza.ERP.Catalogs.Connector.CodeToCodePair(x.GroupCode.ToLower) = Ixleza.ERP.Catalogs.Connector.CodeToCodePair(searchedBy.ToLower))
                End If
                For Each item In sortedItemsRaw
                    ' Items are found again by reference, so exactly the matched item is moved.
                    ' With duplicate GroupIDs, every match is still moved exactly once.
                    Dim sortedItemID = Items.FindIndex(Function(x) x Is item)
                    Dim tempItem As CatalogItem = Items(sortedItemID)
                    Items.RemoveAt(sortedItemID)
                    sortedItems.Insert(0, tempItem)
                Next
                ' Inserting at index 0 builds the matches in reverse, and Reverse restores their
                ' sorted order. For example, matches A, B, C become C, B, A, then A, B, C, and are
                ' placed at the top ahead of the rest, whose order is unchanged.
                sortedItems.Reverse()
                Items.InsertRange(0, sortedItems)
            ElseIf isSearchedCodePairExist Then
                Dim sortedItems As New List(Of CatalogItem)
                Dim sortedItemsRaw As List(Of CatalogItem)
                If preferProductsWithCodeStartingWithSearchedPhrase Then
                    sortedItemsRaw = Items.FindAll(Function(x) x.TecDocItem.CodePair IsNot Nothing AndAlso x.TecDocItem.CodePair.ToLower.StartsWith(Ixleza.ERP.Catalogs.Connector.CodeToCodePair(searchedBy.ToLower)))
                Else
                    sortedItemsRaw = Items.FindAll(Function(x) x.TecDocItem.CodePair IsNot Nothing AndAlso x.TecDocItem.CodePair.ToLower = Ixleza.ERP.Catalogs.Connector.CodeToCodePair(searchedBy.ToLower))
                End If
                ' Same promotion as above, using CodePair matches. The reference lookup moves each
                ' matched item exactly once, and Reverse keeps the matches in their sorted order.
                For Each item In sortedItemsRaw
                    Dim sortedItemID = Items.FindIndex(Function(x) x Is item)
                    Dim tempItem As CatalogItem = Items(sortedItemID)
                    Items.RemoveAt(sortedItemID)
                    sortedItems.Insert(0, tempItem)
                Next
                sortedItems.Reverse()
                Items.InsertRange(0, sortedItems)
            End If
        End If
        ' Records the requested mode even when the search promotion has changed the order
        ' afterwards.
        Me.SortedBy = sortBy
    End Sub

    ''' <summary>
    ''' Filtruje katalog podle vstupnich pozadavku (full results verze)
    ''' </summary>
    Public Sub Filter(ByVal onStockOnly As Boolean, ByVal showProductsWithoutSuppliers As Boolean)
        ' The stock filter runs before the supplier filter. Items without stocks are excluded
        ' outright when onStockOnly is set.
        If onStockOnly Then Me.Items = Me.Items.FindAll(Function(x) x.Stocks IsNot Nothing AndAlso x.Stocks.IsOnStock).ToList
        If Not showProductsWithoutSuppliers Then Me.Items = Me.Items.FindAll(Function(x) x.SortedProductIDs.Count > 0)
        Me.Manufacturers.Clear()
        ' The manufacturer list is rebuilt from the items that remain, keyed by manufacturer name.
        ' The BrandID comes from the first item of each name, and the count equals the number of
        ' remaining items with that name.
        For Each Manufacturer In Me.Items.GroupBy(Function(x) x.Manufacturer).Select(Function(g) g.First)
            Me.Manufacturers.Add(New ProductsManufacturers(Convert.ToInt32(Manufacturer.TecDocItem.BrandID), Manufacturer.Manufacturer, Me.Items.FindAll(Function(x) x.Manufacturer = Manufacturer.Manufacturer).Count))
        Next
        If onStockOnly Then Me.IsFiltrated = True
    End Sub

    ''' <summary>
    ''' Unlike the first overload, manufacturer counts are taken before the stock and manufacturer
    ''' filters. The facet list therefore still shows manufacturers the selection excludes. With
    ''' onStockOnly, a manufacturer with 5 items, 2 of them on stock, is listed with count 2, and
    ''' one with none on stock is listed with 0.
    ''' </summary>
    Public Sub Filter(ByVal onStockOnly As Boolean, ByVal showProductsWithoutSuppliers As Boolean, ByVal manufacturers As List(Of String))
        If Not showProductsWithoutSuppliers Then Me.Items = Me.Items.FindAll(Function(x) x.SortedProductIDs.Count > 0)

        Me.Manufacturers.Clear()
        For Each Manufacturer In Me.Items.GroupBy(Function(x) x.Manufacturer)
            Dim cnt As Integer
            If onStockOnly Then
                ' Items without stocks count as not on stock.
                cnt = Manufacturer.Where(Function(x) If(x.Stocks?.IsOnStock, False)).Count
            Else
                cnt = Manufacturer.Count
            End If
            Me.Manufacturers.Add(New ProductsManufacturers(Convert.ToInt32(Manufacturer.First.TecDocItem.BrandID), Manufacturer.First.Manufacturer, cnt))
        Next

        If onStockOnly Then
            Me.Items = Me.Items.Where(Function(x) x.Stocks IsNot Nothing).ToList().FindAll(Function(x) x.Stocks.IsOnStock).ToList
        End If
        If manufacturers IsNot Nothing AndAlso manufacturers.Count > 0 Then
            Dim filteredManufacturers As New List(Of String)
            For Each manufacturer In manufacturers
                ' Names are URL-decoded before matching. Contains on a List(Of String) compares
                ' exactly and case-sensitively against each item's Manufacturer.
                filteredManufacturers.Add(Ixleza.ERP.Ecommerce.Utils.SafeUrlDecode(manufacturer, False))
            Next
            Me.Items = Me.Items.FindAll(Function(x) filteredManufacturers.Contains(x.Manufacturer))
        End If

        If onStockOnly Or (manufacturers IsNot Nothing AndAlso manufacturers.Count > 0) Then Me.IsFiltrated = True
    End Sub

    ''' <summary>
    ''' Vlastni nastaveni distinct quality per manufacturer
    ''' </summary>
    Public Sub DistinctQuality()
        ' Keeps the first item for each pair of QualityLevel and GenericArticleID, in the current
        ' order, so a prior Sort decides which one survives. Only the kept items get
        ' IsQualityAsManufacturer set. For example, three items sharing both values reduce to the
        ' first. GenericArticleID comes from IncludeTecDocArticleIDs.
        Dim distinctItems As List(Of CatalogItem) = New List(Of CatalogItem)

        For Each flitem In Items
            If Not distinctItems.Exists(Function(x) x.QualityLevel = flitem.QualityLevel AndAlso x.TecDocItem.GenericArticleID = flitem.TecDocItem.GenericArticleID) Then
                flitem.IsQualityAsManufacturer = True
                distinctItems.Add(flitem)
            End If
        Next

        Me.IsDistinctQualityApplied = True
        Me.Items = distinctItems
    End Sub


    Public Sub SetPosition()
        ' Positions are 1-based and follow the current list order.
        For i As Integer = 1 To Me.Items.Count
            Me.Items(i - 1).Position = i
        Next
    End Sub

    Public Sub SetPosition(ByVal startIndex As Integer)
        ' Only items from index startIndex - 1 onward are renumbered. With startIndex 3 and 5
        ' items, the items at indices 2 to 4 get positions 3, 4 and 5, and earlier items keep
        ' their old positions.
        For i As Integer = startIndex To Me.Items.Count
            Me.Items(i - 1).Position = i
        Next
    End Sub


    Public Sub SetGAAddToCartCode(ByVal category As String, ByVal listName As String)
        'nastavenie tagu pre vykazovanie v PP
        Dim resultItems As List(Of CatalogItem) = New List(Of CatalogItem)
        ' Each item is wrapped in a one-element list so the GA items code describes only that
        ' item. The text is appended with +=, so repeated calls add to any existing AddToCart
        ' code. ConversionCodes is created only when missing.
        For Each docItem As CatalogItem In Me.Items
            Dim m As Ixleza.ERP.Entities.Seo.Modul = New Entities.Seo.Modul
            Dim l As List(Of CatalogItem) = New List(Of CatalogItem)
            l.Add(docItem)

            If docItem.ConversionCodes Is Nothing Then docItem.ConversionCodes = New Ixleza.ERP.Entities.Seo.ConversionCodesObject
            docItem.ConversionCodes.AddToCart += m.GetGAEvent("add_to_cart", "", "", "", m.GetGAItemsCode(l, category, listName, True, docItem.HasSurcharge))
            resultItems.Add(docItem)
        Next
        Me.Items = resultItems
    End Sub

    Public Sub SetGTMAddToCartCode(ByVal userID As Integer, ByVal language As String, ByVal pageCategory As String, ByVal productList As String, ByVal productCategory As String, ByVal position As Integer, ByVal currencyCode As String, ByVal isProductVolumeFromIdentifierAEnabled As Boolean)
        ' Positions are clamped to start at 1 and increase by one per item. A start of 0 with
        ' three items gives positions 1, 2 and 3.
        If position <= 0 Then
            position = 1
        End If
        For Each item As CatalogItem In Me.Items
            item.SetGTMAddToCartCode(userID, language, pageCategory, productList, productCategory, position, currencyCode, isProductVolumeFromIdentifierAEnabled)
            position += 1
        Next
    End Sub

    ''' <summary>
    ''' Follows the same position rule as SetGTMAddToCartCode and passes the same amount to every
    ''' item.
    ''' </summary>
    Public Sub SetGTMRemoveFromCartCode(ByVal userID As Integer, ByVal language As String, ByVal pageCategory As String, ByVal productList As String, ByVal productCategory As String, ByVal position As Integer, ByVal currencyCode As String, ByVal isProductVolumeFromIdentifierAEnabled As Boolean, ByVal amount As Double)
        If position <= 0 Then
            position = 1
        End If
        For Each item As CatalogItem In Me.Items
            item.SetGTMRemoveFromCartCode(userID, language, pageCategory, productList, productCategory, position, currencyCode, isProductVolumeFromIdentifierAEnabled, amount)
            position += 1
        Next
    End Sub
    Public Sub SetRemoveFromCartCode(ByVal category As String, ByVal listName As String)
        'nastavenie tagu pre vykazovanie v PP
        Dim resultItems As List(Of CatalogItem) = New List(Of CatalogItem)
        For Each docItem As CatalogItem In Me.Items
            Dim m As Ixleza.ERP.Entities.Seo.Modul = New Entities.Seo.Modul
            Dim l As List(Of CatalogItem) = New List(Of CatalogItem)
            l.Add(docItem)

            ' ConversionCodes is replaced with a new object on each call. Any AddToCart text set
            ' earlier by SetGAAddToCartCode is therefore dropped if this runs afterwards.
            docItem.ConversionCodes = New Ixleza.ERP.Entities.Seo.ConversionCodesObject
            docItem.ConversionCodes.RemoveFromCart = m.GetGAEvent("remove_from_cart", "", "", "", m.GetGAItemsCode(l, category, listName, True, docItem.HasSurcharge))
            resultItems.Add(docItem)
        Next
        Me.Items = resultItems
    End Sub

    Public Sub IncludeTecDocArticleIDs(ByVal articles As TecDoc.Articles)
        For Each i As CatalogItem In Me.Items
            ' An article matches when its CodePair is equal ignoring case and its BrandID is
            ' equal, and the first match is used. Items without a CodePair, and items with no
            ' match, keep their existing IDs.
            Dim tecdoc_article_item = If(i.TecDocItem.CodePair Is Nothing, Nothing, articles.Items.Find(Function(x) x.CodePair.ToLower = i.TecDocItem.CodePair.ToLower AndAlso x.BrandID = i.TecDocItem.BrandID))
            If tecdoc_article_item IsNot Nothing Then
                i.TecDocItem.GenericArticleID = tecdoc_article_item.GenericID
                i.TecDocItem.ArticleID = tecdoc_article_item.ID
            End If
        Next
    End Sub

    ''' <summary>
    ''' Combine. Pokud je distinct, nesmi se distinct provadet pred strankovanim!!! (cely set items z query za vsechny retrieve page itemy pak prochazime dale).
    ''' V distinct nikdy nebudou dve polozky převraceny 1:10000 vždy budou: 1:5000. Tak rozhoduje kvalita.
    ''' </summary>
    Public Sub Combine(ByVal cr As CatalogResult, ByVal distinctOnly As Boolean)
        ' In distinct mode, an incoming item is added only if its GroupID is not already present.
        ' A repeated GroupID marks the existing item as coming from both sources. Duplicates
        ' inside cr itself work the same way: the second copy finds the first, now added, and
        ' marks it.
        If distinctOnly Then
            For Each i As CatalogItem In cr.Items
                If Not Me.Items.Exists(Function(x) x.GroupID = i.GroupID) Then
                    Me.Items.Add(i)
                    If Not Me.Manufacturers.Exists(Function(x) x.Name = i.Manufacturer) Then
                        ' A new manufacturer entry takes its BrandID from the incoming item and
                        ' starts at a count of 1. A known manufacturer has its count increased in
                        ' place.
                        Me.Manufacturers.Add(New ProductsManufacturers(Convert.ToInt32(i.TecDocItem.BrandID), i.Manufacturer, 1))
                    Else
                        Dim pm = Me.Manufacturers.Find(Function(x) x.Name = i.Manufacturer)
                        pm.ProductsCount += 1
                    End If
                Else
                    Me.Items.Find(Function(x) x.GroupID = i.GroupID).ReplacementSource = CatalogItem.ReplacementSources.Both
                End If
            Next
        Else
            ' The non-distinct path appends every item, including repeated GroupIDs, and leaves
            ' Manufacturers unchanged.
            Me.Items.AddRange(cr.Items)
        End If
    End Sub

    ''' <summary>
    ''' Nastavi TecDoc Article ID
    ''' </summary>
    Public Sub SetTecDocFilters(ByVal allFilters As TecDoc.Filters, ByVal appliedFilters As TecDoc.Filters)
        If Not appliedFilters.AreEmpty Then
            For Each gafilter In appliedFilters.Items
                ' Selections are copied onto allFilters by GenericArticleID, then by filter ID and
                ' value. ArticleIDs are copied whether or not the group is selected.
                If gafilter.IsSelected Then allFilters.Items.Find(Function(x) x.GenericArticleID = gafilter.GenericArticleID).IsSelected = True
                allFilters.Items.Find(Function(x) x.GenericArticleID = gafilter.GenericArticleID).ArticleIDs = gafilter.ArticleIDs
                For Each afilter In gafilter.Items
                    For Each afilterValue In afilter.Values
                        If afilterValue.IsSelected Then allFilters.Items.Find(Function(x) x.GenericArticleID = gafilter.GenericArticleID).Items.Find(Function(x) x.ID = afilter.ID).Values.Find(Function(x) x.Value = afilterValue.Value).IsSelected = True
                    Next
                Next
            Next
        End If
        allFilters.Items = allFilters.Items.OrderBy(Function(x) x.GenericArticleName).ToList '- musi to byt serazene, protoze se tam pouziva list(of) v aplikaci a predava se to do SQL (ve strankovani)
        ' The filter set passed in becomes this result's TecDocFilters, and afterwards holds the
        ' copied selections and the name order.
        Me._tecDocFilters = allFilters
    End Sub

    ''' <summary>
    ''' Add other blank items with no code but TecDoc brand
    ''' </summary>
    ''' <param name="articles">TecDoc Articles</param>
    Public Sub AddOtherBlankTecDocArticles(ByVal articles As TecDoc.Articles, ByVal crossSettings As CrossSettings)
        ' Blank TecDoc items receive the identifiers -2, -3, -4 and so on in the order they are
        ' added, so they never take -1.
        Dim systemItemID As Integer = -2

        For Each i As TecDoc.ArticleItem In articles.Items
            ' CodePair is compared case-sensitively here. Once an article is added, a later
            ' duplicate with the same CodePair and BrandID finds it and is skipped.
            If Not Items.Exists(Function(x) x.TecDocItem.CodePair = i.CodePair AndAlso x.TecDocItem.BrandID = i.BrandID) Then
                Dim catalogItem As New CatalogItem(systemItemID, i.Code, 1)
                catalogItem.SystemItem = New CatalogSystemItem
                ' The new item's TecDoc data and system item both take the article's brand and
                ' name.
                catalogItem.TecDocItem = New CatalogTecDocItem(i.ID, i.LinkID, i.Code, i.CodePair, i.BrandID, i.NumberType, i.GenericID)
                catalogItem.TecDocItem.Manufacturer = i.BrandName
                catalogItem.TecDocItem.Name = i.Name
                catalogItem.SystemItem.Name = i.Name
                catalogItem.SystemItem.Manufacturer = i.BrandName
                catalogItem.CrossSettings = crossSettings
                catalogItem.CrossSource = CatalogItem.CrossSources.TecDoc
                Items.Add(catalogItem)
                systemItemID -= 1
            End If
        Next
    End Sub

#End Region

End Class
End Namespace
