' Defines the data-contract shapes for catalog search results, along with enums for catalog kind,
' availability, sorting and view mode. Conversion runs top-down: the CatalogResult copy
' constructor wraps each internal manufacturer and item in its counterpart here. The CatalogItem
' copy constructor in turn wraps attributes, sorted IDs, price, stocks, bonuses and the per-source
' sub-items. Some members are rebuilt element by element, while others are assigned as the very
' same object, so those stay shared with the source entity.
Imports System.Runtime.Serialization
Imports Ixleza.ERP.Entities.TecDoc

Namespace Entities.WS
<DataContract(Name:="Catalog")> Public Class Catalog

    Public Enum Availabilities
        Disabled = 0
        Enabled = 1
        TemporarilyUnavailable = 2
    End Enum

    ''' <summary>
    ''' _NA is -1, below every real member, and the real members run 1 to 9 with no 0, so a Type
    ''' field left at its default of 0 matches no named value.
    ''' </summary>
    Public Enum Type
        _NA = -1
        Search = 1
        TecDoc = 2
        UniversalParts = 3
        Laximo = 4
        Sale = 5
        Compare = 6
        Dorvonia = 7
        ProductDetail = 8
        ActionDetail = 9
    End Enum

End Class

<DataContract(Name:="CatalogResult")> Public Class CatalogResult

#Region "Properties"
    <DataMember()> _
    Public Property Manufacturers As New List(Of ProductsManufacturers)
    <DataMember()> _
    Public Property Items As New List(Of CatalogItem)
    <DataMember()> _
    Public Property TecDocFilters As New Filters
#End Region

#Region "Construtors"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Precondition: catalogResult and its Manufacturers and Items lists must not be Nothing,
    ''' because Select on a Nothing source throws ArgumentNullException. Both lists get new objects,
    ''' but TecDocFilters is the same Filters object as the source, so a change through either side
    ''' shows in the other.
    ''' </summary>
    Public Sub New(ByVal catalogResult As Ixleza.ERP.Entities.CatalogResult)
        Me.Manufacturers = catalogResult.Manufacturers.Select(Function(i) New ProductsManufacturers(i)).ToList
        Me.Items = catalogResult.Items.Select(Function(i) New CatalogItem(i)).ToList
        Me.TecDocFilters = catalogResult.TecDocFilters
    End Sub
#End Region

    ''' <summary>
    ''' _NA (-1) lies outside the 0 to 7 range of the real orderings, and Default is 0, so a Sorting
    ''' field that was never set reads as Default rather than _NA.
    ''' </summary>
    Public Enum Sorting
        _NA = -1
        [Default] = 0   'Podle zboží (ne podle relevance)
        Code = 1        'Podle kódu 
        Manufacturer = 2 'Podle značky
        Name = 3        'Podle jména
        OnStock = 4      'Dostupnost 
        OnStockPriceAsc = 5 'Dostupnost + Podle ceny zprava doleva
        PriceAsc = 6      'Podle ceny zprava doleva
        PriceDesc = 7   'Podle ceny zleva doprava
    End Enum
    ''' <summary>
    ''' As with Sorting, the zero value is a real mode, so an unset ViewModes field reads as
    ''' Catalog.
    ''' </summary>
    Public Enum ViewModes
        _NA = -1
        Catalog = 0
        List = 1
        Tiles = 2
        CompareTiles = 3
    End Enum

End Class

<DataContract(Name:="ProductsManufacturers")> Public Class ProductsManufacturers
#Region "Properties"
    ''' <summary>
    ''' The -1 applies to objects built with New; DataContractSerializer does not run property
    ''' initializers, so a deserialized instance whose payload lacks ID holds 0 instead.
    ''' </summary>
    <DataMember()> _
    Public Property ID As Integer = -1
    <DataMember()> _
    Public Property Name As String
    <DataMember()> _
    Public Property ProductsCount As Integer
#End Region
#Region "Construtors"
    Public Sub New()
    End Sub
    Public Sub New(ByVal productsManufacturers As Ixleza.ERP.Entities.ProductsManufacturers)
        Me.ID = productsManufacturers.ID
        Me.Name = productsManufacturers.Name
        Me.ProductsCount = productsManufacturers.ProductsCount
    End Sub
#End Region
End Class

<DataContract(Name:="CatalogItem")> Public Class CatalogItem

    ''' <summary>
    ''' There is no 0 member, so the default Type of an item built with the short constructor
    ''' matches neither Product nor Service.
    ''' </summary>
    Public Enum Types
        Product = 1
        Service = 2
    End Enum

    ''' <summary>
    ''' Both is its own value 2, not a bitwise combination; with System at 0, ORing System and
    ''' TecDoc would give TecDoc, not Both.
    ''' </summary>
    Public Enum ReplacementSources
        System = 0
        TecDoc = 1
        Both = 2
    End Enum
    Public Enum CrossSources
        None = 0
        TecDoc = 1
    End Enum

#Region "Properties"
    <DataMember()> _
    Public Property GroupID As Integer
    <DataMember()> _
    Public Property ProductID As Integer
    <DataMember()> _
    Public Property OriginalCode As String
    <DataMember()> _
    Public Property OriginID As Integer
    <DataMember()> _
    Public Property Type As CatalogItem.Types
    <DataMember()> _
    Public Property GroupCode As String
    <DataMember()> _
    Public Property ProductCode As String
    <DataMember()> _
    Public Property Name As String
    <DataMember()> _
    Public Property AdditionalName As String
    <DataMember()> _
    Public Property Manufacturer As String
    <DataMember()> _
    Public Property ShortDescription As String
    <DataMember()> _
    Public Property IsAction As Boolean
    <DataMember()> _
    Public Property IsSale As Boolean
    <DataMember()> _
    Public Property IsNew As Boolean
    <DataMember()> _
    Public Property MinimumOrder As Double
    <DataMember()> _
    Public Property Images As New List(Of ProductImage)
    <DataMember()> _
    Public Property AllImages As New List(Of ProductImage)
    <DataMember()> _
    Public Property Attributes As New List(Of ProductAttribute)
    <DataMember()> _
    Public Property ReplacementSource As ReplacementSources
    <DataMember()> _
    Public Property ReplacementLevel As Integer
    <DataMember()> _
    Public Property CrossSource As CatalogItem.CrossSources
    <DataMember()> _
    Public Property SystemItem As CatalogSystemItem
    <DataMember()> _
    Public Property TecDocItem As CatalogTecDocItem
    <DataMember()> _
    Public Property LaximoItem As CatalogLaximoItem
    <DataMember()> _
    Public Property DorvoniaItem As CatalogDorvoniaItem
    <DataMember()> _
    Public Property SortedProductIDs As New List(Of SortedID)
    <DataMember()> _
    Public Property Price As Price
    <DataMember()> _
    Public Property CashbackBonuses As New List(Of CashbackBonus)
    <DataMember()> _
    Public Property Stocks As StockState
    <DataMember()> _
    Public Property ReturningCancelCharge As Double
    <DataMember()> _
    Public Property ReturningToReturnAmount As Double
    <DataMember()> _
    Public Property IsElectro As Boolean
    <DataMember()> _
    Public Property GroupPriority As Integer
    <DataMember()> _
    Public Property QualityLevel As Int32
    <DataMember()> _
    Public Property QualityLevelName As String
    <DataMember()> _
    Public Property Unit As String
#End Region

#Region "Constructors"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Leaves ProductID at 0 and Price, SystemItem, TecDocItem, LaximoItem and DorvoniaItem as
    ''' Nothing; all lists start empty.
    ''' </summary>
    Public Sub New(ByVal groupID As Integer, ByVal groupCode As String, ByVal productCode As String, ByVal name As String, manufacturer As String, ByVal shortDescription As String, ByVal minimumOrder As Double, ByVal isAction As Boolean, ByVal isNew As Boolean, ByVal isSale As Boolean, ByVal stocks As StockState, ByVal crossSources As CatalogItem.CrossSources)
        ' The flags arrive as isAction, isNew, isSale, but each goes to its matching property by
        ' name, so callers must pass them in the parameter order, not the property order.
        Me.GroupID = groupID
        Me.GroupCode = groupCode
        Me.ProductCode = productCode
        Me.Name = name
        Me.Manufacturer = manufacturer
        Me.ShortDescription = shortDescription
        Me.MinimumOrder = minimumOrder
        Me.IsAction = isAction
        Me.IsSale = isSale
        Me.IsNew = isNew
        Me.Stocks = stocks
        Me.CrossSource = crossSources

        ' Images, AllImages and Attributes are not touched here and keep the empty lists from
        ' their property initializers.
        Me.SortedProductIDs = New List(Of SortedID)
        Me.CashbackBonuses = New List(Of CashbackBonus)
    End Sub
    ''' <summary>
    ''' Precondition: catalogItem and its Attributes, SortedProductIDs and CashbackBonuses lists
    ''' must not be Nothing, or Select throws.
    ''' </summary>
    Public Sub New(catalogItem As Ixleza.ERP.Entities.CatalogItem)
        Me.GroupID = catalogItem.GroupID
        Me.ProductID = catalogItem.ProductID
        Me.OriginalCode = catalogItem.OriginalCode
        Me.OriginID = catalogItem.OriginID
        Me.Type = catalogItem.Type
        Me.GroupCode = catalogItem.GroupCode
        Me.ProductCode = catalogItem.ProductCode
        Me.Name = catalogItem.Name
        Me.AdditionalName = catalogItem.AdditionalName
        Me.Manufacturer = catalogItem.Manufacturer
        Me.ShortDescription = catalogItem.ShortDescription
        Me.IsAction = catalogItem.IsAction
        Me.IsSale = catalogItem.IsSale
        Me.IsNew = catalogItem.IsNew
        Me.MinimumOrder = catalogItem.MinimumOrder
        ' Images and AllImages are the same list instances as the source, unlike Attributes below,
        ' which is rebuilt item by item; adding to either image list here also changes the source
        ' item.
        Me.Images = catalogItem.Images
        Me.AllImages = catalogItem.AllImages
        Me.Attributes = catalogItem.Attributes.Select(Function(x) New ProductAttribute(x)).ToList
        Me.ReplacementSource = catalogItem.ReplacementSource
        Me.ReplacementLevel = catalogItem.ReplacementLevel
        Me.CrossSource = catalogItem.CrossSource
        ' Each sub-item is always wrapped in a new object, so none of these four is Nothing after
        ' this constructor. How a Nothing source is handled is left to each converting
        ' constructor, as CashbackBonus shows by returning with defaults.
        Me.SystemItem = New CatalogSystemItem(catalogItem.SystemItem)
        Me.TecDocItem = New CatalogTecDocItem(catalogItem.TecDocItem)
        Me.LaximoItem = New CatalogLaximoItem(catalogItem.LaximoItem)
        Me.DorvoniaItem = New CatalogDorvoniaItem(catalogItem.DorvoniaItem)
        Me.SortedProductIDs = catalogItem.SortedProductIDs.Select(Function(x) New SortedID(x)).ToList
        ' Price and Stocks are likewise never Nothing here, whereas the field-by-field constructor
        ' leaves Price as Nothing.
        Me.Price = New Price(catalogItem.Price)
        Me.CashbackBonuses = catalogItem.CashbackBonuses.Select(Function(x) New CashbackBonus(x)).ToList
        Me.Stocks = New StockState(catalogItem.Stocks)
        Me.ReturningCancelCharge = catalogItem.ReturningCancelCharge
        Me.ReturningToReturnAmount = catalogItem.ReturningToReturnAmount
        Me.IsElectro = catalogItem.IsElectro
        Me.GroupPriority = catalogItem.GroupPriority
        Me.QualityLevel = catalogItem.QualityLevel
        Me.QualityLevelName = catalogItem.QualityLevelName
        Me.Unit = catalogItem.Unit
    End Sub
#End Region

End Class


<DataContract(Name:="CashbackBonus")> Public Class CashbackBonus

#Region "Properties"
    <DataMember()> _
    Public Property ProductID As Integer
    <DataMember()> _
    Public Property Price As Double

#End Region

#Region "Constructors"
    Public Sub New()
    End Sub
    Public Sub New(cashbackBonus As Ixleza.ERP.Entities.CashbackBonus)
        ' A Nothing source leaves ProductID and Price at 0 instead of throwing, so a Nothing entry
        ' in the source CashbackBonuses list becomes a zeroed bonus in the converted list.
        If cashbackBonus Is Nothing Then Return
        Me.ProductID = cashbackBonus.ProductID
        Me.Price = cashbackBonus.Price
    End Sub
#End Region
End Class
End Namespace
