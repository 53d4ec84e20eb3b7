' Represents one basket line: what was added, how much, how it was found, its price and its
' tag-manager state. AmountToDeliver and AmountToOrder split the requested Amount between what
' AmountOnStock covers and the remainder. The two GTM methods build a temporary CatalogItem from
' this line's fields and pass it to Modul. Each then adds the returned code onto one of two
' ConversionCodes properties, chosen by isForChangeAmountEvent. Every constructor creates
' ConversionCodes and an empty PreselectedProductIDs, but none sets Type or Price.
Imports Ixleza.ERP.Entities.Seo

Namespace Entities
<Serializable()> _
Public Class BasketContentItem
#Region "Basic"
    Public Property ID() As Integer
    Public Property Type() As CatalogItem.Types
    Public Property GroupID() As Integer
    Public Property ProductID() As Integer
    Public Property GroupCode() As String
    Public Property ProductCode() As String
    Public Property Name() As String
    Public Property Manufacturer() As String
    Public Property MinimumOrder() As Double
    Public Property ConversionCodes() As ConversionCodesObject
    Public Property Amount() As Double
    Public Property AmountOnStock() As Double
    Public ReadOnly Property AmountToDeliver() As Double
        Get
            ' Takes the smaller of AmountOnStock and Amount: Amount 5 with 3 on stock delivers 3,
            ' and with 8 on stock delivers 5.
            Return If(Me.AmountOnStock <= Me.Amount, Me.AmountOnStock, Me.Amount)
        End Get
    End Property
    Public ReadOnly Property AmountToOrder() As Double
        Get
            ' Gives what stock cannot cover: Amount 5 with 3 on stock gives 5 - 3 = 2, and with 8
            ' on stock gives 0. AmountToDeliver plus AmountToOrder therefore always equals Amount.
            Return If(Me.AmountOnStock >= Me.Amount, 0, Me.Amount - Me.AmountToDeliver)
        End Get
    End Property
    Public Property SearchedFor() As String
    Public Property CategorySearchedFor() As String
    Public Property CatalogSearchedFor() As String
    Public Property IsSearchedForVehicle() As Boolean
    Public Property LicensePlateID() As Integer
    Public Property ReturnInformations() As String
    Public Property ReadyToNewOrder() As Boolean
    Public Property BasketName() As String
    Public Property AddedDate() As Date
    Public Property Price() As Price
    Public Property PageCategory() As String
    Public Property DeliveryTimeHoursToDelivery() As Integer
    Public Property PositionBeforeAdded() As Integer
    Public Property IdentifierA() As String
    Public Property PromoCode() As String
    ''' <summary>
    ''' The keys are read as product IDs by BasketContent.ProductIDsWithSuppliers, which ignores the
    ''' values.
    ''' </summary>
    Public Property PreselectedProductIDs As Dictionary(Of Integer, String)
#End Region
    ''' <summary>
    ''' Call after amount, name, price, position and search fields are set, because they are copied
    ''' into the item handed to Modul.GetGTMAddToCart. When isForChangeAmountEvent is true the
    ''' result goes onto IncrementInCart, otherwise onto AddToCart. The flag is also passed on to
    ''' Modul.
    ''' </summary>
    Public Sub SetGTMAddToCartCode(ByVal userID As Integer, language As String,
                                   currencyCode As String, isProductVolumeFromIdentifierAEnabled As Boolean,
                                   isForChangeAmountEvent As Boolean)
        '; GTM Code
        Dim modul As New Modul()

        ' ConversionCodes is publicly settable, so it can be Nothing here even though every
        ' constructor creates one.
        If Me.ConversionCodes Is Nothing Then
            Me.ConversionCodes = New ConversionCodesObject()
        End If

        ' The sub-objects are created first because the assignments below write into Stocks,
        ' SystemItem and SEO.
        Dim catalogItem As New CatalogItem()
        catalogItem.Stocks = New StockState()
        catalogItem.Price = New Price()
        catalogItem.SystemItem = New CatalogSystemItem()

        ' The basket amount travels as the copy's main stock amount; it is not the real stock.
        catalogItem.Stocks.MainStock.Amount = Me.Amount
        catalogItem.SystemItem.Name = Me.Name
        catalogItem.SystemItem.Manufacturer = Me.Manufacturer
        ' The copy carries this item's GroupID, which the tag-manager data reports as productID.
        catalogItem.GroupID = Me.GroupID
        catalogItem.Position = Me.PositionBeforeAdded
        ' Replaces the empty Price created above with this line's Price.
        catalogItem.Price = Me.Price
        catalogItem.SEO = New SeoObject()
        catalogItem.SEO.GTMDeliveryTimeHoursToDelivery = Me.DeliveryTimeHoursToDelivery

        If isForChangeAmountEvent Then
            ' Uses += so repeated calls add onto the existing value instead of replacing it.
            Me.ConversionCodes.IncrementInCart += modul.GetGTMAddToCart(userID, language, Name,
                                                                    Me.PageCategory, Me.CatalogSearchedFor,
                                                                    Me.CategorySearchedFor, catalogItem,
                                                                    Me.PositionBeforeAdded,
                                                                    currencyCode, isProductVolumeFromIdentifierAEnabled, isForChangeAmountEvent)
        Else
            Me.ConversionCodes.AddToCart += modul.GetGTMAddToCart(userID, language, Name,
                                                                    Me.PageCategory, Me.CatalogSearchedFor,
                                                                    Me.CategorySearchedFor, catalogItem,
                                                                    Me.PositionBeforeAdded,
                                                                    currencyCode, isProductVolumeFromIdentifierAEnabled, isForChangeAmountEvent)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors SetGTMAddToCartCode for removal. It builds the same CatalogItem copy and calls
    ''' Modul.GetGTMRemoveFromCart, which also receives Amount. The result goes onto DecrementInCart
    ''' when isForChangeAmountEvent is true and onto RemoveFromCart otherwise.
    ''' </summary>
    Public Sub SetGTMRemoveFromCartCode(ByVal userID As Integer, language As String,
                                   currencyCode As String, isProductVolumeFromIdentifierAEnabled As Boolean,
                                        isForChangeAmountEvent As Boolean)
        '; GTM Code
        Dim modul As New Modul()

        If Me.ConversionCodes Is Nothing Then
            Me.ConversionCodes = New ConversionCodesObject()
        End If

        Dim catalogItem As New CatalogItem()
        catalogItem.Stocks = New StockState()
        catalogItem.Price = New Price()
        catalogItem.SystemItem = New CatalogSystemItem()

        catalogItem.Stocks.MainStock.Amount = Me.Amount
        catalogItem.SystemItem.Name = Me.Name
        catalogItem.SystemItem.Manufacturer = Me.Manufacturer
        catalogItem.GroupID = Me.GroupID
        catalogItem.Position = Me.PositionBeforeAdded
        catalogItem.Price = Me.Price
        catalogItem.SEO = New SeoObject()
        catalogItem.SEO.GTMDeliveryTimeHoursToDelivery = Me.DeliveryTimeHoursToDelivery

        If isForChangeAmountEvent Then

            Me.ConversionCodes.DecrementInCart += modul.GetGTMRemoveFromCart(userID, language, Me.Name,
                                                                    Me.PageCategory, Me.CatalogSearchedFor,
                                                                    Me.CategorySearchedFor, catalogItem,
                                                                    Me.PositionBeforeAdded,
                                                                    currencyCode, isProductVolumeFromIdentifierAEnabled,
                                                                    Me.Amount,
                                                                    isForChangeAmountEvent)
        Else

            Me.ConversionCodes.RemoveFromCart += modul.GetGTMRemoveFromCart(userID, language, Me.Name,
                                                                    Me.PageCategory, Me.CatalogSearchedFor,
                                                                    Me.CategorySearchedFor, catalogItem,
                                                                    Me.PositionBeforeAdded,
                                                                    currencyCode, isProductVolumeFromIdentifierAEnabled,
                                                                    Me.Amount,
                                                                    isForChangeAmountEvent)
        End If

    End Sub
#Region "Constructors"
    ''' <summary>
    ''' Leaves PromoCode as Nothing, which the basket totals treat the same as having no promo.
    ''' </summary>
    Public Sub New(id As Integer, groupID As Integer, groupCode As String, name As String, manufacturer As String, amount As Double)
        Me.ID = id
        Me.GroupID = groupID
        Me.GroupCode = groupCode
        Me.Name = name
        Me.Manufacturer = manufacturer
        Me.Amount = amount
        Me.ConversionCodes = New ConversionCodesObject()
        Me.PreselectedProductIDs = New Dictionary(Of Integer, String)
    End Sub
    Public Sub New(id As Integer, groupID As Integer, groupCode As String, name As String, manufacturer As String, amount As Double, promoCode As String)
        Me.ID = id
        Me.GroupID = groupID
        Me.GroupCode = groupCode
        Me.Name = name
        Me.Manufacturer = manufacturer
        Me.Amount = amount
        Me.PromoCode = promoCode
        Me.ConversionCodes = New ConversionCodesObject()
        Me.PreselectedProductIDs = New Dictionary(Of Integer, String)
    End Sub
    ''' <summary>
    ''' This is the only constructor that sets ProductID, AmountOnStock, MinimumOrder and the search
    ''' and return fields.
    ''' </summary>
    Public Sub New(id As Integer, productID As Integer, groupID As Integer, groupCode As String, name As String, _
                   manufacturer As String, minimumOrder As Double, amount As Double, amountOnStock As Double, searchedFor As String, _
                   categorySearchedFor As String, catalogSearchedFor As String, IsSearchedForVehicle As Boolean, _
                   licensePlateID As Integer, returnInformations As String, readyToNewOrder As Boolean, _
                   basketName As String, addedDate As Date, promoCode As String)
        Me.ID = id
        Me.ProductID = productID
        Me.GroupID = groupID
        Me.GroupCode = groupCode
        Me.Name = name
        Me.Manufacturer = manufacturer
        ' A minimum order of 0 is stored as 1; any other value, including a negative one, is kept
        ' as given.
        Me.MinimumOrder = If(minimumOrder = 0, 1, minimumOrder)
        Me.Amount = amount
        Me.AmountOnStock = amountOnStock
        ' Empty or Nothing search text is stored as "?".
        Me.SearchedFor = If(String.IsNullOrEmpty(searchedFor), "?", searchedFor)
        Me.CategorySearchedFor = categorySearchedFor
        Me.CatalogSearchedFor = catalogSearchedFor
        Me.IsSearchedForVehicle = IsSearchedForVehicle
        Me.LicensePlateID = licensePlateID
        Me.ReturnInformations = returnInformations
        Me.ReadyToNewOrder = readyToNewOrder
        Me.BasketName = basketName
        Me.AddedDate = addedDate
        Me.PromoCode = promoCode
        Me.ConversionCodes = New ConversionCodesObject()
        Me.PreselectedProductIDs = New Dictionary(Of Integer, String)
    End Sub
#End Region
End Class
End Namespace
