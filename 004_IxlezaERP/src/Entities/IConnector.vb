' Declares, with no state or logic of its own, the members a connector class must provide for the
' web shop's users, menus, catalog search and pricing, baskets, documents and their PDFs,
' registration, returns, consents and subordinated customers. An implementation is handed two
' connection strings through Initialize. The signatures chain together. GetEshopSettings yields
' the EshopSettings that GetCustomerDetails needs to build UserSettings, and those settings, with
' CrossSettings, feed searches, menus and SendOrder. GetStockSettings feeds the basket reads, a
' CatalogResult passes through the pricing and product-detail members, and a BasketContent passes
' through volume, surcharges, promotions and SendOrder. Each implementing class must supply every
' member, so any change to a signature here reaches all implementations.
Imports Microsoft.Data.SqlClient
Imports Ixleza.ERP.Branch
Imports Ixleza.ERP.Catalog
Imports Ixleza.ERP.Customer
Imports Ixleza.ERP.Downloads
Imports Ixleza.ERP.Documents.CashJournal.PadokClosure
Imports Ixleza.ERP.Documents
Imports Ixleza.ERP.Documents.Received
Imports Ixleza.ERP.Documents.Sales
Imports Ixleza.ERP.Entities.Slideshows
Imports Ixleza.ERP.Entities
Imports Ixleza.ERP.Marketing
Imports Ixleza.ERP.Processes
Imports Ixleza.ERP.Services
Imports Ixleza.ERP.Partners.Contacts
Imports Ixleza.ERP.Entities.Search
Imports Ixleza.ERP.Entities.Precatalogs
Imports Ixleza.ERP.Partners.Employees
Imports Ixleza.ERP.Entities.Articles
Imports Ixleza.ERP.Entities.Chassis
Imports Ixleza.ERP.Entities.TecDoc
Imports Ixleza.ERP.Entities.Laximo
Imports Ixleza.ERP.Entities.Menus
Imports Ixleza.ERP.Marketing.Questionnaires
Imports Ixleza.ERP.Reports
Imports Ixleza.ElvaLia.Catalogs
Imports Ixleza.ElvaLia.Catalogs.TecDOC
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Entities.Seo
Imports Branch = Ixleza.ERP.Company.Branch
Imports BonusPoints = Ixleza.ERP.BonusSystem.BonusPoints

Namespace Entities
Public Interface IConnector
    ''' <summary>
    ''' Takes both connection strings at once and returns nothing, so a failure cannot come back as
    ''' a value. externalDbConnectionString is passed again per call to GetProductPrices, and
    ''' GetDbDownload takes its own connectionToAnotherDB.
    ''' </summary>
    Sub Initialize(ByVal connectionString As String, ByVal externalDbConnectionString As String)
    '##################################################################################################
    ' USERS

    Function ValidateUser(ByVal userName As String, ByVal password As String, ByVal enableChildContacts As Boolean, ByVal isBranchLoginPermissionRequired As Boolean, ByVal eshopBranchID As Integer, Optional ByVal validateCPU As Boolean = False, Optional ByVal cpuID As String = "") As UserSettings.LoginStates
    ''' <summary>
    ''' Returns the same UserSettings.LoginStates enum as ValidateUser above, so callers branch on a
    ''' state value rather than a Boolean. This email variant has no validateCPU or cpuID
    ''' parameters, and a ValidateUser call that omits validateCPU passes False.
    ''' </summary>
    Function ValidateUserByEmail(ByVal email As String, ByVal password As String, ByVal enableChildContacts As Boolean, ByVal isBranchLoginPermissionRequired As Boolean, ByVal eshopBranchID As Integer) As UserSettings.LoginStates
    ''' <summary>
    ''' The EshopSettings returned here is an argument of GetCustomerDetails, GetMainMenu,
    ''' GetCarouselActions, SearchInSystem, GetProductsByTecDocArticles, GetLicensePlates and
    ''' GetProductDetails, so callers need one in hand before those calls.
    ''' </summary>
    Function GetEshopSettings(ByVal branchID As Integer, ByVal isSeoPremiumEnabled As Boolean) As EshopSettings
    ''' <summary>
    ''' Needs an EshopSettings and a LicenseSettings value already built. It returns the
    ''' UserSettings that the search, license plate, promotion and SendOrder members take.
    ''' </summary>
    Function GetCustomerDetails(ByVal userName As String, ByVal areOtherTecDocNumbersUsed As Boolean, ByVal isPurchasePricePriorizedToDisplay As Boolean, ByVal eshopSettings As EshopSettings, ByVal licenseSettings As LicenseSettings) As UserSettings
    ''' <summary>
    ''' The two GetCustomerDetails overloads differ in parameter count (five against six) and in the
    ''' type of the first parameter, so a call resolves by its argument list. This one is keyed by
    ''' customerID and customerPrevID instead of a login name.
    ''' </summary>
    Function GetCustomerDetails(ByVal customerID As Integer, ByVal customerPrevID As Integer, ByVal areOtherTecDocNumbersUsed As Boolean, ByVal isPurchasePricePriorizedToDisplay As Boolean, ByVal eshopSettings As EshopSettings, ByVal licenseSettings As LicenseSettings) As UserSettings
    ''' <summary>
    ''' Produces UserSettings without any login, from a default branch and main stock. It takes
    ''' neither EshopSettings nor LicenseSettings, and a call that omits customerID passes -1.
    ''' </summary>
    Function GetAnonymousCustomerDetails(ByVal defaultBranchID As Integer, ByVal defaultMainStockID As Integer, ByVal areOtherTecDocNumbersUsed As Boolean, ByVal isPurchasePricePriorizedToDisplay As Boolean, Optional ByVal customerID As Integer = -1) As UserSettings
    ''' <summary>
    ''' Receives the same defaultBranchID and defaultMainStockID pair as
    ''' GetAnonymousCustomerDetails, plus the customer's own branchID. The StockSettings it returns
    ''' is the argument GetBasket, GetOrderBasket and GetProductsByLaximoCross expect.
    ''' </summary>
    Function GetStockSettings(ByVal customerID As Integer, ByVal branchID As Integer, ByVal defaultBranchID As Integer, ByVal defaultMainStockID As Integer) As StockSettings


    '##################################################################################################
    ' IMAGES

    Function GetDbImage(ByVal imageType As Image.ImageTypes, ByVal id As Integer, ByVal lang As NSCore.Culture.Languages) As Image


    '##################################################################################################
    ' TecDoc Tree

    Function GetTecDocCustomTreeNodeName(ByVal id As Integer, ByVal isShortcut As Boolean) As String


    '##################################################################################################
    ' Home Page

    Function GetSlideshow(customerID As Integer, branchID As Integer, isLogged As Boolean, lang As Languages) As Slideshow
    ''' <summary>
    ''' Takes a headquarterID rather than the customerID used by SetPreferredLanguage. Like the
    ''' phone setter below, it is a Sub with no result to check.
    ''' </summary>
    Sub SetCustomerSubscriberEmail(ByVal headquarterID As Integer, ByVal email As String)
    Sub SetCustomerSubscriberPhone(ByVal haedquarterID As Integer, ByVal phone As String)
    Sub SetPreferredLanguage(ByVal customerID As Integer, ByVal lang As NSCore.Culture.Languages)


    '##################################################################################################
    ' Menu

    Function HasCustomMenuArticles(ByVal branchID As Integer, ByVal lang As Languages, ByVal menuCategory As Integer) As Boolean
    ''' <summary>
    ''' Returns only a Boolean, while GetBlogCategories and GetArticles return the content itself.
    ''' HasCustomMenuArticles above is the matching probe for GetCustomMenu and shares its branchID,
    ''' lang and menuCategory arguments.
    ''' </summary>
    Function HasBlogArticles(ByVal branchID As Integer, ByVal lang As Languages) As Boolean
    ''' <summary>
    ''' Adds customerID to the branchID, lang and menuCategory that HasCustomMenuArticles takes, and
    ''' returns one Menu.
    ''' </summary>
    Function GetCustomMenu(ByVal customerID As Integer, ByVal branchID As Integer, ByVal lang As Languages, ByVal menuCategory As Integer) As Menu
    ''' <summary>
    ''' The eight feature flags are positional Booleans of one type, so swapping two at a call site
    ''' still compiles; naming the arguments at the call keeps them matched. GetMainMenu is the only
    ''' menu member that takes EshopSettings.
    ''' </summary>
    Function GetMainMenu(ByVal customerID As Integer,
                         ByVal branchID As Integer,
                         ByVal eshopSettings As EshopSettings,
                         ByVal isTecDocPersonalEnabled As Boolean,
                         ByVal isTecDocCommercialEnabled As Boolean,
                         ByVal isTecDocMotorcyclesEnabled As Boolean,
                         ByVal isLaximoEnabled As Boolean,
                         ByVal isLevamEnabled As Boolean,
                         ByVal isAciEmbeddedEnabled As Boolean,
                         ByVal areUniversalPartsEnabled As Boolean,
                         ByVal areServiceDataEnabled As Boolean,
                         ByVal lang As Languages) As Menu

    ''' <summary>
    ''' Returns a List(Of Menu), where GetMainMenu and GetCustomMenu each return a single Menu. It
    ''' takes neither menuCategory nor any feature flag.
    ''' </summary>
    Function GetSelectedCategories(ByVal customerID As Integer, ByVal branchID As Integer, ByVal lang As Languages) As List(Of Menu)


    '##################################################################################################
    ' BRANCHES

    Function GetBranch(ByVal branchID As Integer) As Branch
    ''' <summary>
    ''' Takes no arguments and returns Branches, the same type GetCustomerBranches returns for one
    ''' headquatersID. GetBranch above returns the aliased Ixleza.ERP.Company.Branch type.
    ''' </summary>
    Function GetBranches() As Branches


    '##################################################################################################
    ' BASKETS

    Function GetAnonymousOrderCustomerID(ByVal orderCode As String) As Integer

    ''' <summary>
    ''' Returns the same BasketContent type as GetBasket, but takes a language instead of
    ''' StockSettings and has no readyToNewOrderOnly switch.
    ''' </summary>
    Function GetBasketSummary(ByVal customerID As Integer, ByVal basketID As Integer, ByVal language As Languages) As BasketContent
    ''' <summary>
    ''' The BasketContent returned here is the type that GetProductsVolume,
    ''' GetBasketContentSurcharges, GetConditionalItems, GetCodePromotions,
    ''' AddProductsToLicensePlates and SendOrder accept. A basket read can therefore be passed
    ''' straight into each of them.
    ''' </summary>
    Function GetBasket(ByVal customerID As Integer,
                       ByVal stockSettings As StockSettings,
                       ByVal basketID As Integer,
                       ByVal readyToNewOrderOnly As Boolean) As BasketContent

    ''' <summary>
    ''' Keyed by orderID with no customerID, yet it returns the same BasketContent as a live basket.
    ''' Order contents can therefore go through the BasketContent-taking members too.
    ''' </summary>
    Function GetOrderBasket(ByVal stockSettings As StockSettings,
                            ByVal orderID As Integer) As BasketContent


    '##################################################################################################
    ' BANKS

    Function GetBankAccount(ByVal branchID As Integer, ByVal currency As Integer, ByVal defaultCurrency As Integer) As Banking.BankAccount


    '##################################################################################################
    ' TEXT ACTIONS, CAROUSEL ACTIONS

    Function GetCarouselActions(ByVal branchID As Integer, ByVal lang As NSCore.Culture.Languages, ByVal eshopSettings As EshopSettings, ByVal userSettings As UserSettings, ByVal crossSettings As CrossSettings) As CarouselActions
    ''' <summary>
    ''' GetCarouselActions above takes full EshopSettings, UserSettings and CrossSettings objects,
    ''' while this text variant needs only customerID, branchID and language.
    ''' </summary>
    Function GetTextActions(ByVal customerID As Integer, ByVal branchID As Integer, ByVal lang As NSCore.Culture.Languages) As TextActions
    ''' <summary>
    ''' Fetches one TextActionItem by id for a customer and language, without the branchID that
    ''' GetTextActions takes.
    ''' </summary>
    Function GetTextActionDetail(ByVal id As Integer, ByVal customerID As Integer, ByVal lang As NSCore.Culture.Languages) As TextActionItem


    '##################################################################################################
    ' CATALOG

    Function SearchInSystem(ByVal searchPhrase As String,
                            ByVal searchType As Search.SearchTypes,
                            ByVal searchSubType As Search.SearchByNumberTypes,
                            ByVal eshopSettings As EshopSettings,
                            ByVal userSettings As UserSettings,
                            ByVal crossSettings As CrossSettings,
                            ByVal areHiddenGroupsVisible As Boolean,
                            ByVal areHiddenProductsVisible As Boolean,
                            ByVal areArchivedProductsVisible As Boolean,
                            ByVal customerID As Integer,
                            ByVal lang As Languages,
                            Optional ByVal manufacturer As String = "",
                            Optional ByVal productID As Integer = -1,
                            Optional ByVal numberFulltextResults As Integer = 500,
                            Optional ByVal maxProductGroupsResults As Integer = -1,
                            Optional originalCodeContactID As Integer = -1) As CatalogResult
    
    ''' <summary>
    ''' A SearchInSystem call above that passes only its eleven required arguments runs with
    ''' productID -1, numberFulltextResults 500, maxProductGroupsResults -1 and
    ''' originalCodeContactID -1. This whisper variant shares only searchPhrase, searchType and lang
    ''' with it and takes no settings objects. Its limit defaults to -1, as in SearchInVehicles and
    ''' SearchInDorvoniaWhispers.
    ''' </summary>
    Function SearchInSystemWhispers(ByVal searchPhrase As String,
                                    ByVal searchType As Search.SearchTypes,
                                    ByVal lang As Languages,
                                    Optional ByVal limit As Integer = -1) As SearchWhispers

    ''' <summary>
    ''' Takes only a phrase and an optional limit, so no customer, branch or settings argument can
    ''' shape the vehicles returned. The return type is written with its namespace as
    ''' Entities.Articles.Vehicles.
    ''' </summary>
    Function SearchInVehicles(ByVal searchPhrase As String, Optional ByVal limit As Integer = -1) As Entities.Articles.Vehicles


    '##################################################################################################
    ' PRODUCT GROUP

    Function GetServicePrices(ByVal customerID As Integer,
                              ByVal currencyID As Integer,
                              ByVal exchangeRate As Double,
                              ByVal cr As CatalogResult,
                              ByVal isLitePriceCalculationEnabled As Boolean) As CatalogResult

    ''' <summary>
    ''' Takes a CatalogResult and returns one, so the output of SearchInSystem, GetProductDetails or
    ''' GetServicePrices can feed in. GetServicePrices above takes only customerID, currencyID,
    ''' exchangeRate and the lite Boolean. This member adds the parent, headquarters, main stock,
    ''' recipient and branch IDs, currencyCode, externalDbConnectionString, and the wcfApiType and
    ''' wcfApiPassword pair that GetInvoicePDF also uses.
    ''' </summary>
    Function GetProductPrices(ByVal customerID As Integer,
                              ByVal parentID As Integer,
                              ByVal headquatersID As Integer,
                              ByVal mainStockID As Integer,
                              ByVal recipientID As Integer,
                              ByVal branchID As Integer,
                              ByVal currencyID As Integer,
                              ByVal currencyCode As String,
                              ByVal exchangeRate As Double,
                              ByVal cr As CatalogResult,
                              ByVal isLitePriceCalculationEnabled As Boolean,
                              ByVal externalDbConnectionString As String,
                              ByVal wcfApiType As LicenseSettings.ConnectorWcfApiTypes,
                              ByVal wcfApiPassword As String
                              ) As CatalogResult

    ''' <summary>
    ''' Takes the same inputs as GetProductPrices minus parentID, mainStockID and
    ''' externalDbConnectionString, and also passes a CatalogResult in and out.
    ''' </summary>
    Function GetProductPricesForAllSuppliers(ByVal customerID As Integer,
                          ByVal headquatersID As Integer,
                          ByVal recipientID As Integer,
                          ByVal branchID As Integer,
                          ByVal currencyID As Integer,
                          ByVal currencyCode As String,
                          ByVal exchangeRate As Double,
                          ByVal cr As CatalogResult,
                          ByVal isLitePriceCalculationEnabled As Boolean,
                          ByVal wcfApiType As LicenseSettings.ConnectorWcfApiTypes,
                          ByVal wcfApiPassword As String
                          ) As CatalogResult

    ''' <summary>
    ''' Takes a BasketContent and returns a BasketContent with nothing else, so whatever it works
    ''' from is carried by the basket object or held by the implementation.
    ''' </summary>
    Function GetProductsVolume(ByVal bc As BasketContent) As BasketContent
    ''' <summary>
    ''' Shares customerID, headquatersID, recipientID and branchID with the pricing members. Like
    ''' GetProductsVolume, it returns a BasketContent from the one passed in.
    ''' </summary>
    Function GetBasketContentSurcharges(ByVal customerID As Integer, ByVal headquatersID As Integer, ByVal recipientID As Integer, ByVal branchID As Integer, ByVal bc As BasketContent) As BasketContent


    '##################################################################################################
    ' BASKET

    Function AddToBasket(ByVal customerID As Integer,
                         ByVal sessionGUID As String,
                         ByVal basketID As Integer,
                         ByVal headquatersID As Integer,
                         ByVal stockID As Integer,
                         ByVal ci As CatalogItem,
                         ByVal groupedProductIDs As String,
                         ByVal amount As Double,
                         ByVal note As String,
                         ByVal searchedFor As String,
                         ByVal categorySearchFor As String,
                         ByVal catalogSearchFor As String,
                         ByVal isSearchedForVehicle As Boolean,
                         ByVal language As NSCore.Culture.Languages,
                         ByVal pageCategory As String,
                         ByVal positionBeforeAdded As Integer,
                         ByVal deliveryTimeHoursToDelivery As Integer,
                         ByVal promoCode As String,
                         ByVal removePromoCodes As Boolean,
                         ByVal deliveryTimeText As String) As OperationResult
    ''' <summary>
    ''' AddToBasket above takes twenty positional arguments, including a run of Strings (note,
    ''' searchedFor, categorySearchFor, catalogSearchFor), so naming arguments guards against mixing
    ''' them. Here [step] is bracketed because Step is a Visual Basic keyword. It is a Double, like
    ''' AddToBasket's amount.
    ''' </summary>
    Function UpdateBasketItemAmount(ByVal id As Integer, ByVal customerID As Integer, ByVal [step] As Double, ByVal basketID As Integer) As OperationResult
    ''' <summary>
    ''' Removes by basket item id within a given customerID and basketID. The two variants below key
    ''' on groupID or productID instead.
    ''' </summary>
    Function RemoveFromBasket(ByVal id As Integer, ByVal customerID As Integer, ByVal basketID As Integer) As OperationResult
    ''' <summary>
    ''' Unlike RemoveFromBasket and RemoveFromBasketByProductID, this takes no basketID, only
    ''' groupID and customerID.
    ''' </summary>
    Function RemoveFromBasketByGroupID(ByVal groupID As Integer, ByVal customerID As Integer) As OperationResult
    ''' <summary>
    ''' removeAllPromos here and removePromoCodes on AddToBasket are the two basket-changing flags
    ''' that concern promotions. GetUsedPromoCodes reads codes for the same customerID and basketID
    ''' pair.
    ''' </summary>
    Function RemoveFromBasketByProductID(ByVal productID As Integer, ByVal customerID As Integer, ByVal basketID As Integer, ByVal removeAllPromos As Boolean) As OperationResult


    '##################################################################################################
    ' DOWNLOADS

    Function GetDownloads(ByVal defaultBranchID As Integer, ByVal lang As NSCore.Culture.Languages) As Downloads


    '##################################################################################################
    ' INVOICES

    Function GetInvoices(ByVal customerID As Integer, ByVal parentID As Integer, ByVal headquatersID As Integer, ByVal dateFrom As Date, ByVal dateTo As Date, ByVal overdueOnly As Boolean, Optional ByVal lang As Languages = Languages.cs) As Invoices
    ''' <summary>
    ''' When lang is omitted, callers get Languages.cs. The default is compiled into each
    ''' caller, as with the other optional arguments.
    ''' </summary>
    Function GetInvoiceDetail(ByVal customerID As Integer, ByVal parentID As Integer, ByVal headquatersID As Integer, ByVal invoiceID As Integer, Optional ByVal lang As Languages = Languages.cs) As InvoiceItem


    '##################################################################################################
    ' ORDERS

    Function GetOrders(ByVal customerID As Integer, ByVal parentID As Integer, ByVal headquatersID As Integer, ByVal dateFrom As Date, ByVal dateTo As Date, ByVal pendingOnly As Boolean, ByVal showSubordinatedCustomerOrders As Boolean) As Orders
    ''' <summary>
    ''' Looks an order up by its number string alone, with no customer or parent ID.
    ''' ChangeOrderGatewayState, SetOrderGatewayCheckoutID and IsOrderPayedByGoPay also take an
    ''' orderNumber string.
    ''' </summary>
    Function GetOrderDetail(ByVal orderNumber As String) As OrderItem
    ''' <summary>
    ''' This ID-keyed overload takes lang and showSubordinatedCustomerOrders. The same Boolean
    ''' appears on GetOrders and GetOrderProducts, so a list, a detail and its lines follow one rule
    ''' only when callers pass it consistently.
    ''' </summary>
    Function GetOrderDetail(ByVal customerID As Integer, ByVal parentID As Integer, ByVal headquatersID As Integer, ByVal orderID As Integer, ByVal lang As Languages, ByVal showSubordinatedCustomerOrders As Boolean) As OrderItem
    ''' <summary>
    ''' Keyed by orderID and parentID, without the customerID or headquatersID that GetOrderDetail
    ''' takes.
    ''' </summary>
    Function GetOrderProducts(ByVal orderID As Integer, ByVal parentID As Integer, ByVal language As Languages, ByVal showSubordinatedCustomerOrders As Boolean) As List(Of OrderProduct)


    '##################################################################################################
    ' DELIVERIES

    Function GetDeliveryNotes(ByVal customerID As Integer, ByVal parentID As Integer, ByVal headquatersID As Integer, ByVal dateFrom As Date, ByVal dateTo As Date) As DeliveryNotes
    ''' <summary>
    ''' Like GetDeliveryNotes, it takes customerID, parentID and headquatersID. Unlike the invoice
    ''' and order detail members, it has no language parameter.
    ''' </summary>
    Function GetDeliveryNoteDetail(ByVal customerID As Integer, ByVal parentID As Integer, ByVal headquatersID As Integer, ByVal deliveryNoteID As Integer) As DeliveryNoteItem


    '##################################################################################################
    ' TRANSPORT SERVICES

    Function GetTransportZasilkovna() As List(Of DeliveryServiceBranch)


    '##################################################################################################
    ' CUSTOMERS

    Function GetCustomers(Optional ByVal parentID As Integer = -1, Optional ByVal name As String = "") As Customers
    ''' <summary>
    ''' Returns a Boolean for one id. ValidateUser and ValidateUserByEmail instead receive
    ''' enableChildContacts as an argument from their caller.
    ''' </summary>
    Function HasPartnerAllowedChildrenContacts(ByVal id As Integer) As Boolean

    ''' <summary>
    ''' Has no parameter for the current password. ValidateCustomerPassword below is the member that
    ''' takes a password to check.
    ''' </summary>
    Function ChangeCustomerPassword(ByVal customerID As Integer, ByVal newPassword As String) As OperationResult
    ''' <summary>
    ''' The caller supplies invalidPasswordText, so the mismatch wording is chosen on the calling
    ''' side and passed in.
    ''' </summary>
    Function ValidateCustomerPassword(ByVal customerID As Integer, ByVal password As String, ByVal invalidPasswordText As String) As OperationResult
    ''' <summary>
    ''' Four Booleans sit in fixed positions around one UserSettings.DefaultManufacturersViews
    ''' value. Because they share a type, a swapped pair still compiles.
    ''' </summary>
    Function ChangeCustomerGeneralSettings(ByVal customerID As Integer, ByVal useOtherTecDocNumbers As Boolean, ByVal showDeliveryTimes As Boolean,
                                           ByVal defaultManufacturersView As UserSettings.DefaultManufacturersViews, ByVal showDayNamesInDeliveryTimes As Boolean,
                                           ByVal showPriceWithVatPreffered As Boolean) As OperationResult

    ''' <summary>
    ''' tecDocVehicleType is a String here, while the add and remove members below identify a
    ''' manufacturer by an Integer manufacturerID. The ACI members further down have the same get,
    ''' add and remove shape without a vehicle type.
    ''' </summary>
    Function GetPrefferedTecDocManufacturers(ByVal customerID As Integer, ByVal tecDocVehicleType As String) As PrefferedItems
    Function AddFavoriteTecDocManufacturer(ByVal customerID As Integer, ByVal manufacturerID As Integer) As OperationResult
    Function RemoveFavoriteTecDocManufacturer(ByVal customerID As Integer, ByVal manufacturerID As Integer) As OperationResult


    '##################################################################################################
    ' CUSTOMER - LAST ORDER PRODUCTS

    Function GetLastOrderProducts(ByVal customerID As Integer, ByVal maxLastOrderProductsCount As Integer) As List(Of OrderProduct)


    '##################################################################################################
    ' CATALOG BY TECDOC ARTICLES

    Function GetMergeTecDocArticles(ByVal tecDocArticles As TecDoc.Articles) As TecDoc.Articles
    ''' <summary>
    ''' Takes a CatalogResult and TecDoc.Articles and returns a CatalogResult.
    ''' GetMergeTecDocArticles above maps TecDoc.Articles to TecDoc.Articles, so its output is of
    ''' the type this member accepts.
    ''' </summary>
    Function GetMergeEngineCodesBetweenTecDocArticleAndCatalogResult(ByVal catalogResult As CatalogResult, ByVal tecDocArticles As TecDoc.Articles) As CatalogResult
    ''' <summary>
    ''' Takes areOtherTecDocNumbersUsed as its own argument, the flag that GetCustomerDetails and
    ''' GetAnonymousCustomerDetails also receive. It also takes the three settings objects that
    ''' SearchInSystem uses.
    ''' </summary>
    Function GetProductsByTecDocArticles(ByVal tecDocArticles As TecDoc.Articles,
                                         ByVal eshopSettings As EshopSettings,
                                         ByVal userSettings As UserSettings,
                                         ByVal crossSettings As CrossSettings,
                                         ByVal areHiddenGroupsVisible As Boolean,
                                         ByVal areOtherTecDocNumbersUsed As Boolean,
                                         ByVal customerID As Integer,
                                         ByVal lang As Languages) As CatalogResult


    '##################################################################################################
    ' CATALOG BY LAXIMO CROSSES

    Function GetProductsByLaximoCross(ByVal customerID As Integer,
                                      ByVal aftermarketParts As AftermarketParts,
                                      ByVal stockSettings As StockSettings,
                                      ByVal crossSettings As CrossSettings,
                                      ByVal areHiddenGroupsVisible As Boolean) As CatalogResult


    '##################################################################################################
    ' CATALOG

    Function GetProductAttributes(ByVal cr As CatalogResult) As CatalogResult
    ''' <summary>
    ''' GetProductAttributes above, these two OE-number members and GetProductCarApplications each
    ''' take a CatalogResult and return one, so each result can be passed into the next.
    ''' GetProductInlineAttributes has the same shape.
    ''' </summary>
    Function GetProductCrossOENumbers(ByVal cr As CatalogResult) As CatalogResult
    Function GetProductOENumbers(ByVal cr As CatalogResult) As CatalogResult
    ''' <summary>
    ''' Unlike its neighbours, this takes a bare group id and returns a List(Of ProductOENumber)
    ''' instead of a CatalogResult.
    ''' </summary>
    Function GetProductOENumbersByGroupID(ByVal id As Integer) As List(Of ProductOENumber)
    Function GetProductCarApplications(ByVal cr As CatalogResult) As CatalogResult


    '##################################################################################################
    ' PREFERENCES (SORT, VIEW, STOCKS, PRICE)

    Sub SetCustomersDefaultSorting(ByVal customerID As Integer, ByVal sortBy As CatalogResult.Sorting)
    ''' <summary>
    ''' These preference setters are Subs keyed by customerID with no result.
    ''' SetCustomersDefaultLaximoViewMode and SetCustomersDefaultLevamViewMode follow the same
    ''' pattern with their own ViewModes enums.
    ''' </summary>
    Sub SetCustomersDefaultViewMode(ByVal customerID As Integer, ByVal viewMode As CatalogResult.ViewModes)
    Sub SetIsOnStockOnlyVisible(ByVal customerID As Integer, ByVal onStockOnly As Boolean)
    Sub SetIsPurchasePricePriorizedToDisplay(ByVal customerID As Integer, ByVal purchasePricePriorized As Boolean)


    '##################################################################################################
    ' PRODUCT GROUP DETAIL

    Function GetProductDescription(ByVal groupID As Integer, ByVal lang As NSCore.Culture.Languages) As String
    ''' <summary>
    ''' Keyed by groupID only, like GetProductImages, while GetProductDescription above also takes a
    ''' language.
    ''' </summary>
    Function GetProductDownloads(ByVal groupID As Integer) As ProductDownloads
    ''' <summary>
    ''' Takes a connection string per call in connectionToAnotherDB, besides the two that Initialize
    ''' receives.
    ''' </summary>
    Function GetDbDownload(ByVal downloadType As Download.DownloadTypes, ByVal id As Integer, ByVal connectionToAnotherDB As String) As Download
    ''' <summary>
    ''' Besides groupID and maxLevel, it takes the same EshopSettings, UserSettings, CrossSettings
    ''' and areHiddenGroupsVisible as SearchInSystem. It returns a CatalogResult that the pricing
    ''' members accept.
    ''' </summary>
    Function GetProductReplacements(ByVal groupID As Integer,
                                    ByVal maxLevel As Integer,
                                    ByVal eshopSettings As EshopSettings,
                                    ByVal userSettings As UserSettings,
                                    ByVal crossSettings As CrossSettings,
                                    ByVal areHiddenGroupsVisible As Boolean,
                                    ByVal lang As Languages) As CatalogResult
    ''' <summary>
    ''' groupID is declared without ByVal, which is still by value since that is the Visual Basic
    ''' default.
    ''' </summary>
    Function GetProductImages(groupID As Integer) As List(Of ProductImage)


    '##################################################################################################
    ' HISTORY

    Function GetSearchHistory(ByVal customerID As Integer, Optional ByVal count As Integer = 10) As SearchHistory
    ''' <summary>
    ''' count is required here but defaults to 10 on GetSearchHistory. searchType defaults to
    ''' Search.SearchTypes._NA when omitted.
    ''' </summary>
    Function GetSmartSearchHistory(ByVal customerID As Integer, ByVal count As Integer, Optional ByVal searchType As Search.SearchTypes = Search.SearchTypes._NA) As SmartSearchHistory
    ''' <summary>
    ''' manufacturerID, modelID and engineID are Int64 here, while AddToLicensePlate takes Integer
    ''' for the same names. A value above Integer.MaxValue (2,147,483,647) fits here but would
    ''' overflow a conversion for the license plate member.
    ''' </summary>
    Sub AddToSearchHistory(ByVal customerID As Integer,
                           ByVal name As String,
                           ByVal description As String,
                           ByVal searchNumber As String,
                           ByVal classificationID As Integer,
                           ByVal manufacturerID As Int64,
                           ByVal modelID As Int64,
                           ByVal engineID As Int64,
                           ByVal manufacturerName As String,
                           ByVal modelName As String,
                           ByVal engineName As String,
                           ByVal searchType As Search.SearchTypes,
                           ByVal searchSubType As Search.SearchByNumberTypes)


    '##################################################################################################
    ' UNIVERSAL PARTS

    Function GetUniversalPartsCategories(ByVal searchPhrase As String,
                                         ByVal branchID As Integer,
                                         ByVal lang As NSCore.Culture.Languages,
                                         ByVal fullCategoryIDsPath As String,
                                         Optional parentID As Integer = -1) As Categories

    ''' <summary>
    ''' Takes only branchID and lang, while GetUniversalPartsCategories above also takes
    ''' searchPhrase, fullCategoryIDsPath and an optional parentID that defaults to -1.
    ''' </summary>
    Function GetAllUniversalPartsCategories(ByVal branchID As Integer, ByVal lang As NSCore.Culture.Languages) As Categories
    Function GetAllUniversalPartsSubcategories(ByVal nodeID As Integer, branchID As Integer, ByVal lang As NSCore.Culture.Languages) As Categories
    ''' <summary>
    ''' Has exactly the signature of GetAllUniversalPartsSubcategories above, so a call to the wrong
    ''' one still compiles.
    ''' </summary>
    Function GetUniversalPartsSubcategories(ByVal nodeID As Integer, branchID As Integer, ByVal lang As NSCore.Culture.Languages) As Categories


    '##################################################################################################
    ' LAXIMO

    Sub SetCustomersDefaultLaximoViewMode(ByVal customerID As Integer, ByVal viewMode As VehicleDetail.ViewModes)
    ''' <summary>
    ''' Takes no arguments and returns Entities.Laximo.AftermarketAliases, written with its
    ''' namespace.
    ''' </summary>
    Function GetLaximoAliases() As Entities.Laximo.AftermarketAliases


    '##################################################################################################
    ' UNIVERSAL PARTS

    Function GetUniversalPartsCategoryName(ByVal id As Integer, ByVal lang As NSCore.Culture.Languages) As String
    ''' <summary>
    ''' Returns an Entities.Seo.SeoObject for the same id and language that
    ''' GetUniversalPartsCategoryName takes.
    ''' </summary>
    Function GetUniversalPartsCategoryInformations(ByVal id As Integer, ByVal lang As NSCore.Culture.Languages) As Entities.Seo.SeoObject


    '##################################################################################################
    ' LICENSE PLATES

    Sub ClearBasket(ByVal customerID As Integer, ByVal basketID As Integer)

    ''' <summary>
    ''' The manufacturer, model and engine IDs are Integer here, narrower than the Int64 of
    ''' AddToSearchHistory. vehicleType is an Integer, while GetPrefferedTecDocManufacturers takes a
    ''' vehicle type String. ClearBasket above sits in this section but is keyed by customerID and
    ''' basketID like the other basket members.
    ''' </summary>
    Function AddToLicensePlate(ByVal customerID As Integer,
                               ByVal number As String,
                               ByVal vin As String,
                               ByVal note As String,
                               ByVal name As String,
                               ByVal vehicleType As Integer,
                               ByVal manufacturerID As Integer,
                               ByVal manufacturerName As String,
                               ByVal modelID As Integer,
                               ByVal modelName As String,
                               ByVal engineID As Integer,
                               ByVal engineName As String) As OperationResult

    ''' <summary>
    ''' Takes UserSettings and EshopSettings instead of a customerID, and searchPhrase is optional.
    ''' </summary>
    Function GetLicensePlates(ByVal userSettings As UserSettings, ByVal eshopSettings As EshopSettings, Optional ByVal searchPhrase As String = "") As LicensePlates
    ''' <summary>
    ''' Changes only number, vin and note. The name and vehicle fields that AddToLicensePlate sets
    ''' have no parameter here.
    ''' </summary>
    Function ChangeLicensePlate(ByVal customerID As Integer, ByVal licensePlateID As Integer, ByVal number As String, ByVal vin As String, ByVal note As String) As OperationResult
    Function RemoveLicensePlate(ByVal customerID As Integer, ByVal licensePlateID As Integer) As OperationResult
    ''' <summary>
    ''' Keyed by customerID and licensePlateID, the same pair that RemoveLicensePlate and
    ''' AddBasketItemToLicensePlate use.
    ''' </summary>
    Function GetLicensePlateProducts(ByVal customerID As Integer, ByVal licensePlateID As Integer) As LicensePlateProducts
    Sub AddBasketItemToLicensePlate(ByVal customerID As Integer, ByVal id As Integer, ByVal licensePlateID As Integer)
    ''' <summary>
    ''' Takes a whole BasketContent, while AddBasketItemToLicensePlate above takes one basket item
    ''' id. Both are Subs with nothing returned.
    ''' </summary>
    Sub AddProductsToLicensePlates(ByVal customerID As Integer, ByVal bc As BasketContent)

    ''' <summary>
    ''' Keyed by item id only, with no customerID or basketID.
    ''' </summary>
    Sub ChangeBasketItemReadyToNewOrderState(ByVal id As Integer, ByVal isReady As Boolean)


    '##################################################################################################
    ' CULTURE

    Function GetStates(ByVal countryListOptions As NSCore.Culture.CountryListOptions, ByVal lang As NSCore.Culture.Languages) As Culture.CountryList


    '##################################################################################################
    ' TRANSPORT and PAYMENT METHODS

    Function GetCustomerPaymentPartnerID(ByVal customerID As Integer) As Integer
    ''' <summary>
    ''' Transport and payment lookups follow the order their parameters demand. GetTransportMethods
    ''' needs a stateID, GetPaymentMethods needs a chosen transportMethodID, and
    ''' GetTransportSurcharges needs both transportMethodID and paymentMethodID. totalPriceWithVAT
    ''' defaults to -1 on all three when omitted.
    ''' </summary>
    Function GetTransportMethods(ByVal customerID As Integer, ByVal branchID As Integer, ByVal defaultBranchID As Integer, ByVal stateID As Integer, Optional ByVal totalPriceWithVAT As Double = -1) As TransportMethods
    ''' <summary>
    ''' Keyed by transportId and an Ecommerce.XMLFeed.XmlFeedType, with no customer or branch.
    ''' </summary>
    Function GetTransportNameForExtCatalog(ByVal transportId As Integer, ByVal type As Ecommerce.XMLFeed.XmlFeedType) As String
    ''' <summary>
    ''' Takes countryID where GetTransportMethods takes stateID. Both are Integers, so passing one
    ''' for the other compiles.
    ''' </summary>
    Function GetPaymentMethods(ByVal customerID As Integer, ByVal branchID As Integer, ByVal defaultBranchID As Integer, ByVal transportMethodID As Integer, ByVal countryID As Integer, Optional ByVal totalPriceWithVAT As Double = -1) As PaymentMethods
    Function GetTransportSurcharges(ByVal customerID As Integer, ByVal branchID As Integer, ByVal defaultBranchID As Integer, ByVal transportMethodID As Integer, ByVal paymentMethodID As Integer, ByVal countryID As Integer, Optional ByVal totalPriceWithVAT As Double = -1) As TransportSurcharges

    ''' <summary>
    ''' Takes no arguments, like GetBranches, GetTranslations and GetReturnReasons.
    ''' </summary>
    Function GetStocks() As Stocks


    '##################################################################################################
    ' PRODUCTS TO COMPARE

    Function GetSaleProductsCount() As Integer
    ''' <summary>
    ''' GetSaleProductsCount above takes no customer, while this count is per customerID.
    ''' </summary>
    Function GetProductsToCompareCount(ByVal customerID As Integer) As Integer
    ''' <summary>
    ''' A compared entry is identified by both groupID and tecDocArticleID, and the remove member
    ''' below takes the same pair.
    ''' </summary>
    Sub AddProductToCompare(ByVal customerID As Integer, ByVal groupID As Integer, ByVal tecDocArticleID As Integer)
    ''' <summary>
    ''' Even with removeAll set, the signature still requires groupID and tecDocArticleID.
    ''' </summary>
    Sub RemoveProductFromCompare(ByVal customerID As Integer, ByVal groupID As Integer, ByVal tecDocArticleID As Integer, ByVal removeAll As Boolean)

    ''' <summary>
    ''' The multi-basket members take customerID without ByVal, which is still by value.
    ''' AddNewBasket, SetSelectedBasket and RemoveBasket return OperationResult.
    ''' </summary>
    Function GetBaskets(customerID As Integer) As Baskets
    Function AddNewBasket(customerID As Integer, name As String) As OperationResult
    Function SetSelectedBasket(customerID As Integer, basketID As Integer) As OperationResult
    ''' <summary>
    ''' Returns a CatalogItem, the type AddToBasket receives, from customerID, groupID and
    ''' productID.
    ''' </summary>
    Function GetProductAddToBasketInformations(customerID As Integer, groupID As Integer, productID As Integer) As CatalogItem
    Function RemoveBasket(customerID As Integer, basketID As Integer) As OperationResult


    '##################################################################################################
    ' Dorvonia

    Function SearchInDorvonia(ByVal searchPhrase As String,
                             ByVal eshopSettings As EshopSettings,
                             ByVal userSettings As UserSettings,
                             ByVal crossSettings As CrossSettings,
                             ByVal areHiddenGroupsVisible As Boolean,
                             ByVal customerID As Integer,
                             ByVal lang As Languages,
                             Optional ByVal startsWith As Boolean = True,
                             Optional ByVal manufacturer As String = "") As CatalogResult


    ''' <summary>
    ''' startsWith defaults to True here and on SearchInDorvonia above, and limit defaults to -1.
    ''' </summary>
    Function SearchInDorvoniaWhispers(ByVal searchPhrase As String,
                                     Optional ByVal startsWith As Boolean = True,
                                     Optional ByVal limit As Integer = -1) As SearchWhispers

    ''' <summary>
    ''' Returns Categories for an oeID. GetDorvoniaDisintegrationProducts takes that oeID plus a key
    ''' String.
    ''' </summary>
    Function GetDorvoniaDisintegrationCategories(ByVal oeID As Integer, lang As Languages) As Categories
    ''' <summary>
    ''' Takes the same settings objects and areHiddenGroupsVisible as SearchInDorvonia, and returns
    ''' a CatalogResult.
    ''' </summary>
    Function GetDorvoniaDisintegrationProducts(ByVal oeID As Integer, key As String,
                                              ByVal eshopSettings As EshopSettings,
                                              ByVal userSettings As UserSettings,
                                              ByVal crossSettings As CrossSettings,
                                              ByVal areHiddenGroupsVisible As Boolean,
                                              ByVal lang As Languages) As CatalogResult

    ''' <summary>
    ''' Takes the search type before customerID, the reverse of the order used by the customer
    ''' setters in this interface.
    ''' </summary>
    Sub ChangeDefaultSearchMethod(ByVal type As Search.SearchTypes, ByVal customerID As Integer)

    ''' <summary>
    ''' Takes two adjacent UserSettings arguments, so swapping them at a call site still compiles.
    ''' The BasketContent it takes is the type GetBasket returns.
    ''' </summary>
    Function SendOrder(ByVal basketContent As BasketContent,
                       ByVal us As UserSettings,
                       ByVal parentCustomerDetails As UserSettings,
                       ByVal currentUrlHost As String,
                       ByVal copyTransportTypeToOrderNote As Boolean) As OperationResult


    '##################################################################################################
    ' Customer Branches

    Function GetCustomerBranches(ByVal headquatersID As Integer) As Branches


    '##################################################################################################
    ' BLOG

    Function GetBlogCategories(ByVal branchID As Integer, ByVal language As Languages) As List(Of BlogCategory)
    ''' <summary>
    ''' Keyed by permalink alone, while GetArticle below needs seoName and branchID. Both return
    ''' Article.
    ''' </summary>
    Function GetPost(ByVal permalink As String) As Article
    ''' <summary>
    ''' Takes the List(Of BlogCategory) that GetBlogCategories returns, plus a count.
    ''' </summary>
    Function GetArticles(ByVal categories As List(Of BlogCategory), ByVal branchID As Integer, ByVal count As Integer, ByVal language As Languages) As List(Of Article)
    Function GetArticle(ByVal seoName As String, ByVal branchID As Integer) As Article


    '##################################################################################################
    ' CUSTOMER

    Function GetCustomerTransportID(customerID As Integer, defaultBranchID As Integer, ByVal currentDate As Date) As Integer
    ''' <summary>
    ''' Returns LoginCredentials, a different type from the LoginArgs that GetCustomerCredentials
    ''' returns for an id.
    ''' </summary>
    Function GetCustomerCredentialByEmail(customerEmail As String) As LoginCredentials


    '##################################################################################################
    ' CATALOG

    Function GetProductInlineAttributes(cr As CatalogResult) As CatalogResult


    '##################################################################################################
    ' CUSTOMER

    Function GetRecommendedLinks(ByVal customerID As Integer, ByVal defaultBranchID As Integer, ByVal language As Languages) As RecommendedLinks


    '##################################################################################################
    ' CUSTOMER

    Function GetSocialLinks(ByVal branchID As Integer) As SocialLinks


    '##################################################################################################
    ' CUSTOMER

    Function AddNewsletterEmail(email As String, Optional ByVal customerID As Integer = -1) As OperationResult
    ''' <summary>
    ''' Branch here, as in GetBranch, resolves through the import alias to
    ''' Ixleza.ERP.Company.Branch.
    ''' </summary>
    Function GetCompanyHeadquaters() As Branch


    '##################################################################################################
    ' CONSTRUCTION GROUPS

    Function GetConstructionGroups(ByVal customerID As Integer,
                                   ByVal isLogged As Boolean,
                                   ByVal language As Languages,
                                   ByVal generalProfileID As Integer,
                                   ByVal engineID As Int64,
                                   searchPhrase As String,
                                   ByVal parentalNodeID As Int64,
                                   ByVal shortcutID As Int64,
                                   ByVal fullCategoryIDsPath As String,
                                   ByVal targetType As TecDocTargetType) As Categories

    ''' <summary>
    ''' parentID is an Integer defaulting to -1, while GetConstructionGroups above uses Int64 for
    ''' parentalNodeID, shortcutID and engineID. engineID here is also Int64.
    ''' </summary>
    Function GetCustomConstructionGroups(ByVal treeProfileID As Integer,
                                         ByVal engineID As Int64,
                                         ByVal targetType As TecDocTargetType,
                                         Optional ByVal parentID As Integer = -1) As Categories


    '##################################################################################################
    ' DELIVERY TIMES

    Function GetDeliveryTimesToBranch(ByVal type As DeliveryTimesToBranch.Type) As DeliveryTimesToBranch


    '##################################################################################################
    ' REGISTRATION

    Function RegisterCustomer(ByVal parentID As Integer,
                              ByVal branchID As Integer,
                              ByVal stockID As Integer,
                              ByVal isCompany As Boolean,
                              ByVal login As String,
                              ByVal companyName As String,
                              ByVal firstName As String,
                              ByVal lastName As String,
                              ByVal street As String,
                              ByVal city As String,
                              ByVal zip As String,
                              ByVal stateID As Integer,
                              ByVal ic As String,
                              ByVal dic As String,
                              ByVal icdph As String,
                              ByVal vatPayer As Boolean,
                              ByVal differentShippingAddress As Boolean,
                              ByVal deliveryCompanyName As String,
                              ByVal deliveryAddress As String,
                              ByVal deliveryCity As String,
                              ByVal deliveryZIP As String,
                              ByVal deliveryStateID As Integer,
                              ByVal email As String,
                              ByVal phone As String,
                              ByVal note As String,
                              ByVal transportMethodID As Integer,
                              ByVal personalPickBranchID As Integer,
                              ByVal sendOrderConfirmation As Boolean,
                              ByVal orderConfirmationEmail As String,
                              ByVal password As String,
                              ByVal orderPassword As String,
                              ByVal margin As Double,
                              ByVal autoConfirmRegistration As Boolean,
                              ByVal setPriceViewType As Boolean,
                              ByVal singleOrderCustomer As Boolean,
                              ByVal defaultBranchID As Integer,
                              ByVal recipientEmail As String,
                              ByVal recipientPhone As String,
                              ByVal defaultInvoicingPeriod As Ixleza.ElvaLia.Culture.InvoicingPeriod,
                              ByVal defaultPriceLevelNotAuthetified As Integer,
                              ByVal defaultPriceLevel As Integer,
                              ByVal defaultPriceArea As Integer,
                              ByVal googleID As String) As RegisterCustomerResult

    ''' <summary>
    ''' RegisterCustomer above has forty-three positional parameters mixing Strings, Integers and
    ''' Booleans, so naming arguments at the call keeps them aligned. This member's currentLanguage
    ''' is typed with the full Ixleza.ElvaLia.Culture.Languages name.
    ''' </summary>
    Function GetRegistrationConfirmEmailText(ByVal branchID As Integer,
                               ByVal isEnabledMultilanguageRegistrationResponse As Boolean,
                               ByVal currentLanguage As Ixleza.ElvaLia.Culture.Languages) As String

    ''' <summary>
    ''' Credit, turnover, pending order count and bonus points are each read by customerID alone.
    ''' </summary>
    Function GetCustomerCredit(ByVal customerID As Integer) As Credit
    Function GetCustomerTurnover(ByVal customerID As Integer) As Turnover
    Function GetPendingOrdersCount(ByVal customerID As Integer) As Integer
    ''' <summary>
    ''' BonusPoints resolves through the import alias to Ixleza.ERP.BonusSystem.BonusPoints.
    ''' </summary>
    Function GetCustomerBonusPoints(ByVal customerID As Integer) As BonusPoints


    '##################################################################################################
    ' Returns

    Function CreateReclamation(ByVal customerID As Integer,
                               ByVal headquatersID As Integer,
                               ByVal branchID As Integer,
                               ByVal language As Languages,
                               ByVal brandTypeYear As String,
                               ByVal dateOfPartAssembly As Date,
                               ByVal assemblyMileage As Integer,
                               ByVal dateOfDefectCreation As Date,
                               ByVal defectCreationMileage As Integer,
                               ByVal note As String,
                               ByVal isAppliedBy As String,
                               ByVal sellerExpression As String,
                               ByVal numberOfPackages As Integer,
                               ByVal dateOfSending As Date,
                               ByVal contactOnSeller As String,
                               ByVal partCode As String,
                               ByVal partID As Integer,
                               ByVal invoiceID As Integer,
                               ByVal deliveryID As Integer,
                               ByVal partDelivered As Date,
                               ByVal partAmount As Integer,
                               ByVal partDefectDescription As String,
                               ByVal damagedBearing As Boolean,
                               ByVal notChargingChargingLittle As Boolean,
                               ByVal oilSpilling As Boolean,
                               ByVal brokenAxle As Boolean,
                               ByVal batteryIndicatorLightsUp As Boolean,
                               ByVal damagedFrame As Boolean,
                               ByVal faultyStarter As Boolean,
                               ByVal barelyGoing As Boolean,
                               ByVal shortCircuitDetected As Boolean,
                               ByVal notStarting As Boolean,
                               ByVal damagedBody As Boolean,
                               ByVal noisy As Boolean,
                               ByVal detectedOvervoltage As Boolean,
                               ByVal pumpFailure As Boolean,
                               ByVal replaceWrongPart As Boolean,
                               ByVal dependingOnNumberRevolutions As Boolean,
                               ByVal whenTheEngineIsCold As Boolean,
                               ByVal manifestsOnlySometimes As Boolean,
                               ByVal notStated As Boolean,
                               ByVal whenTheEngineIsWarmed As Boolean) As OperationResult

    ''' <summary>
    ''' CreateReclamation above ends with twenty positional Booleans, so a shifted argument compiles
    ''' silently. Naming them at the call keeps each flag on its own parameter.
    ''' </summary>
    Function GetReclamation(ByVal customerID As Integer,
                            ByVal headquartersID As Integer,
                            ByVal reclamationID As Integer) As Documents.Reclamations.Reclamation

    ''' <summary>
    ''' dateFrom and dateTo are plain Date here, while GetProductReturns takes nullable Date?
    ''' bounds.
    ''' </summary>
    Function GetReclamations(ByVal customerID As Integer,
                             ByVal headquartersID As Integer,
                             ByVal dateFrom As Date,
                             ByVal dateTo As Date) As Documents.Reclamations.ReclamationList

    ''' <summary>
    ''' Returns the document as a Byte array, as GetInvoicePDF, GetDeliveryNotePDF and
    ''' GetProductReturnPDF do.
    ''' </summary>
    Function GetReclamationPDF(ByVal customerID As Integer,
                               ByVal headquartersID As Integer,
                               ByVal reclamationID As Integer) As Byte()

    ''' <summary>
    ''' Maps Integer keys to String texts. The reason argument of CreateProductReturn is an Integer,
    ''' the key type of this dictionary.
    ''' </summary>
    Function GetReturnReasons() As Dictionary(Of Integer, String)


    '##################################################################################################
    ' PRODUCT RETURNS

    Function GetProductReturns(customerID As Integer,
                               headquartersID As Integer,
                               dateFrom As Date?,
                               dateTo As Date?, number As String) As ProductReturns
    ''' <summary>
    ''' GetProductReturns above takes nullable dates, so either bound can be Nothing, plus a number
    ''' String. This detail member needs only the customer, headquarters and return IDs.
    ''' </summary>
    Function GetProductReturnDetail(customerID As Integer,
                                    headquartersID As Integer,
                                    productReturnID As Integer) As ProductReturnItem

    ''' <summary>
    ''' amount, repurchasePrice and the three trailing Booleans sit in fixed positions, so swapping
    ''' repurchasePrice with amount, or two of the flags, still compiles.
    ''' </summary>
    Function CreateProductReturn(customerID As Integer,
                                 headquartersID As Integer,
                                 branchID As Integer,
                                 reason As Integer,
                                 amount As Double,
                                 documentItemID As Integer,
                                 note As String,
                                 freeRepurchase As Boolean,
                                 repurchasePrice As Double,
                                 repurchaseGroupID As Integer,
                                 overLimit As Boolean,
                                 blockRepurchase As Boolean) As OperationResult

    ''' <summary>
    ''' Takes a List(Of ReturnProductItem) and a UserSettings instead of the separate IDs and flags
    ''' of CreateProductReturn, and the caller passes currentDate in.
    ''' </summary>
    Function CreateProductReturn2(ByVal branchID As Integer,
                                  ByVal returnProducts As List(Of ReturnProductItem),
                                  ByVal userSettings As UserSettings,
                                  ByVal currentDate As Date) As OperationResult


    '##################################################################################################
    ' INVOICES PDF

    Function GetInvoicePDF(ByVal customerID As Integer,
                           ByVal headquatersID As Integer,
                           ByVal invoiceID As Integer,
                           ByVal documentType As Integer,
                           ByVal language As Languages,
                           ByVal wcfApiType As LicenseSettings.ConnectorWcfApiTypes,
                           ByVal wcfApiPassword As String) As Byte()


    '##################################################################################################
    ' Invoices Whispers

    Function SearchInvoiceWhispers(ByVal customerID As Integer, ByVal headquatersID As Integer, ByVal searchPhrase As String) As InvoiceSearchWhispers


    '##################################################################################################
    ' Delivery Notes Whispers

    Function SearchDeliveryNoteWhispers(ByVal customerID As Integer, ByVal headquatersID As Integer, ByVal searchPhrase As String) As DeliveryNoteSearchWhispers


    '##################################################################################################
    ' DELIVERY NOTES PDF

    Function GetDeliveryNotePDF(ByVal customerID As Integer,
                                ByVal headquatersID As Integer,
                                ByVal deliveryNoteID As Integer) As Byte()


    '##################################################################################################
    ' ACI

    Function GetPrefferedACIManufacturers(ByVal customerID As Integer) As PrefferedItems
    ''' <summary>
    ''' Has the same add and remove shape as the TecDoc favourites, keyed by customerID and an
    ''' Integer manufacturerID. GetPrefferedACIManufacturers above has no vehicle type argument.
    ''' </summary>
    Function AddFavoriteACIManufacturer(ByVal customerID As Integer, ByVal manufacturerID As Integer) As OperationResult
    Function RemoveFavoriteACIManufacturer(ByVal customerID As Integer, ByVal manufacturerID As Integer) As OperationResult


    '##################################################################################################
    ' ORDER

    Function GetOrderEmailCustomText(ByVal branchID As Integer) As String


    '##################################################################################################
    ' VISITS

    Function AddNewVisit(ByVal customerID As Integer, ByVal headquatersID As Integer, ByVal branchID As Integer, ByVal defaultBranchID As Integer, ByVal sessionGUID As String, ByVal ipAddress As String, ByVal browserName As String, ByVal userAgent As String) As OperationResult
    ''' <summary>
    ''' The logout and query-count updates take only sessionGUID, the one key they share with
    ''' AddNewVisit.
    ''' </summary>
    Function UpdateVisitLogoutTime(ByVal sessionGUID As String) As OperationResult
    Function UpdateVisitQueryCount(ByVal sessionGUID As String) As OperationResult


    '##################################################################################################
    ' PARTNER EVENTS - LOGIN

    Function AddPartnerEvent(ByVal customerID As Integer, ByVal branchID As Integer, ByVal sessionGUID As String, ByVal ipAddress As String, ByVal browserName As String) As OperationResult
    ''' <summary>
    ''' Takes the same arguments as AddPartnerEvent, in the same order.
    ''' </summary>
    Function UpdatePartnerEvent(ByVal customerID As Integer, ByVal branchID As Integer, ByVal sessionGUID As String, ByVal ipAddress As String, ByVal browserName As String) As OperationResult
    ''' <summary>
    ''' Takes sessionGUID first and customerID second, the reverse of the order that AddPartnerEvent
    ''' and UpdatePartnerEvent use.
    ''' </summary>
    Function DeletePartnerEvent(ByVal sessionGUID As String, ByVal customerID As Integer) As OperationResult

    ''' <summary>
    ''' Takes only an eventID, with no customer or session.
    ''' </summary>
    Function AddEvent(ByVal eventID As Integer) As OperationResult


    '##################################################################################################
    ' OVERDUE INVOICES

    Function GetOverdueInvoicesCount(ByVal customerID As Integer) As Integer


    '##################################################################################################
    ' Validations

    Function UserEmailExists(email As String, customerId As Integer) As Boolean
    ''' <summary>
    ''' Each existence check takes the value and a customerId, the same pattern as UserEmailExists
    ''' above.
    ''' </summary>
    Function UserLoginExists(login As String, customerId As Integer) As Boolean
    Function ICExists(ic As String, customerId As Integer) As Boolean
    ''' <summary>
    ''' customerId and the result are Long here, while other members use Integer customer IDs. A
    ''' Long above 2,147,483,647 cannot be passed on to those without overflow.
    ''' </summary>
    Function AddBranch(ByVal customerId As Long, ByVal branchId As Integer, ByVal stockID As Integer, ByVal isSingleOrder As Boolean, ByVal isCompany As Boolean, ByVal deliveryInformation As DeliveryInformation) As Long

    ''' <summary>
    ''' Takes and returns a Dictionary(Of Integer, CrossSettings), with CrossSettings as the value
    ''' type both ways.
    ''' </summary>
    Function GetProductsCrossPrefferencies(productIds As Dictionary(Of Integer, CrossSettings)) As Dictionary(Of Integer, CrossSettings)

    ''' <summary>
    ''' Has the same value-and-customerId shape as ICExists.
    ''' </summary>
    Function DICExists(dic As String, customerId As Integer) As Boolean

    '##################################################################################################
    ' GATEWAY

    Sub ChangeOrderGatewayState(ByVal orderNumber As String, ByVal gatewayState As Integer, ByVal gatewayReceivedDate As Date)


    '##################################################################################################
    ' LAYERED POPUP

    Function GetCustomPopups(ByVal lang As Languages, ByVal branchID As Integer) As List(Of CustomPopupItem)


    '##################################################################################################
    ' CUSTOM ARTICLE

    Function GetCustomArticleHTML(ByVal lang As Languages, ByVal branchId As Integer) As String


    '##################################################################################################
    ' REDIRECT

    Function GetCustomerIDByRedirectToken(ByVal customersToken As String) As Integer


    '##################################################################################################
    ' AUTOLOGIN FOR ADMIN CONTACT

    Function GetCustomerRemoteToken(ByVal customerID As Integer) As String


    '##################################################################################################
    ' LICENSE PLATE

    Function GetLicensePlateDetail(userSettings As UserSettings, ByVal licensePlateID As Integer) As LicensePlateItem

    ''' <summary>
    ''' Both whitelist members take the address as a plain String. The add is a Sub, so it returns
    ''' nothing to confirm the change.
    ''' </summary>
    Function IsIPWhitelisted(ByVal IP As String) As Boolean
    Sub AddIPToWhitelist(ByVal IP As String)

    ''' <summary>
    ''' Takes no arguments and returns a Date.
    ''' </summary>
    Function GetLatestConfigurationUpdateDate() As Date

    '##########################################################################################################################################################################
    ' GDPR

    Function GetGDPRMarketingPurposesConfirmationText(ByVal language As Languages, ByVal defaultBranchID As Integer) As String
    ''' <summary>
    ''' The GDPR, terms, XSLT and B2C text getters in this interface each take a language and a
    ''' defaultBranchID in that order and return a String.
    ''' </summary>
    Function GetGDPRPrivacyPolicyConfirmationText(ByVal language As Languages, ByVal defaultBranchID As Integer) As String
    Function GetGDPRCookiesText(ByVal language As Languages, ByVal defaultBranchID As Integer) As String
    ''' <summary>
    ''' Records one consent by customerID, branchID and a PrivacyConsents.Types value, with ip and
    ''' headers Strings passed alongside. GetPrivacyConsents below reads by the same customerID and
    ''' branchID.
    ''' </summary>
    Sub SetPrivacyConsent(customerID As Integer, ByVal branchID As Integer, ByVal type As PrivacyConsents.Types, ByVal state As Boolean, ByVal ip As String, ByVal headers As String)
    ''' <summary>
    ''' Returns a Boolean for the customer and branch, while the detail member below returns a
    ''' GDPRMarketingPurposesConfirmation.
    ''' </summary>
    Function AreGDPRMarketingPurposesConfirmed(customerID As Integer, branchID As Integer) As Boolean
    Function GetGDPRMarketingPurposesConfirmationDetail(customerID As Integer, branchID As Integer) As GDPRMarketingPurposesConfirmation
    Function GetPrivacyConsents(ByVal customerID As Integer, ByVal branchID As Integer) As PrivacyConsents

    ''' <summary>
    ''' The B2C and B2B availability members share one signature, so a call to the wrong one
    ''' compiles.
    ''' </summary>
    Function GetTecDocB2CAvailability(ByVal branchID As Integer) As Catalog.Availabilities
    Function GetTecDocB2BAvailability(ByVal branchID As Integer) As Catalog.Availabilities
    Function GetCustomerEDIAddressID(ByVal branchID As Integer) As Integer

    '##########################################################################################################################################################################
    ' SUPERVISED CUSTOMER

    Function GetSubordinatedCustomerDiscounts(customerID As Integer) As SubordinatedDiscounts
    ''' <summary>
    ''' Sets a discount and minimumMargin per productGroupID and ProductGroupItem.Types value.
    ''' GetProductGroupNode takes the same id and type pair.
    ''' </summary>
    Function SetSubordinatedCustomerDiscounts(ByVal customerID As Integer, ByVal productGroupID As Integer, ByVal type As ProductGroupItem.Types, ByVal discount As Double, ByVal minimumMargin As Double) As OperationResult
    ''' <summary>
    ''' GetSupervisorCustomerID and IsTokenActiveForSubordinatedCuctomers take the kind of String
    ''' token that AddTokenForSubordinatedCustomers returns.
    ''' </summary>
    Function GetSupervisorCustomerID(ByVal token As String) As Integer
    Function AddTokenForSubordinatedCustomers(ByVal customerID As Integer) As String
    Function IsTokenActiveForSubordinatedCuctomers(ByVal token As String) As Boolean
    Function GetProductGroupNode(ByVal id As Integer, ByVal type As ProductGroupItem.Types) As ProductGroups
    ''' <summary>
    ''' Takes the parent customerID first and the subordinated one second. Both are Integers, so
    ''' swapping them compiles.
    ''' </summary>
    Function IsSubordinatedCustomersParent(ByVal customerID As Integer, ByVal subordinatedCustomerID As Integer) As Boolean
    Function GetSubordinatedCustomerPaymentMethods(ByVal customerID As Integer) As PaymentMethods
    Function GetSubordinatedCustomerTransportMethods(ByVal customerID As Integer) As TransportMethods
    ''' <summary>
    ''' Returns a Boolean, as do the add, visibility and remove members for subordinated transport
    ''' and payment methods below.
    ''' </summary>
    Function SetCustomerBlockState(customerID As Integer, state As Boolean) As Boolean

    ''' <summary>
    ''' AddTransportMethod and AddPaymentMethod take only a name and a Double price per customer.
    ''' The visibility and remove members then address a method by its Integer ID.
    ''' </summary>
    Function AddTransportMethod(customerID As Integer, name As String, price As Double) As Boolean
    Function SetSubordinatedCustomerTransportMethodVisibilityState(customerID As Integer, transportMethodID As Integer, state As Boolean) As Boolean
    Function RemoveSubordinatedCustomerTransportMethod(customerID As Integer, transportMethodID As Integer) As Boolean

    Function AddPaymentMethod(customerID As Integer, name As String, price As Double) As Boolean
    Function SetSubordinatedCustomerPaymentMethodVisibilityState(customerID As Integer, paymentMethodID As Integer, state As Boolean) As Boolean
    Function RemoveSubordinatedCustomerPaymentMethod(customerID As Integer, paymentMethodID As Integer) As Boolean

    ''' <summary>
    ''' Has twenty-two positional parameters with runs of Strings and Booleans, so naming arguments
    ''' at the call keeps them aligned. It returns a Boolean, not an OperationResult.
    ''' </summary>
    Function ChangeCustomerInformations(ByVal customerID As Integer, ByVal parentID As Integer, ByVal firstName As String, ByVal lastName As String, ByVal street As String, ByVal city As String, ByVal zipCode As String, ByVal stateID As Integer, ByVal email As String, ByVal sendOrderConfirmEmail As Boolean, ByVal orderConfirmEmail As String, ByVal phone As String, ByVal isCompany As Boolean, ByVal companyName As String, ByVal isVatPayer As Boolean, ByVal ic As String, ByVal dic As String, ByVal dic2 As String, ByVal transportMethodID As Integer, ByVal login As String, ByVal password As String, ByVal orderPassword As String) As Boolean
    Function GetTermsAndConditionsText(ByVal language As Languages, ByVal defaultBranchID As Integer) As String
    Function GetOrderConfirmationPageXSLT(ByVal language As Languages, ByVal defaultBranchID As Integer) As String
    Function GetOrderConfirmationEmailXSLT(ByVal language As Languages, ByVal defaultBranchID As Integer) As String
    Function GetPaymentGatewayConfirmationEmailXSLT(ByVal language As Languages, ByVal defaultBranchID As Integer) As String
    Function SetCustomerDefaultPersonalPickupBranch(ByVal customerID As Integer, ByVal personalPickupBranchID As Integer) As Boolean
    Function GetTranslations() As Translations
    Function GetB2CDisabledInformationText(ByVal language As Languages, ByVal defaultBranchID As Integer) As String

    ''' <summary>
    ''' A Sub like the Laximo view-mode setter, with its own Levam.VehicleDetail.ViewModes type.
    ''' </summary>
    Sub SetCustomersDefaultLevamViewMode(ByVal customerID As Integer, ByVal viewMode As Levam.VehicleDetail.ViewModes)
    Function GetSitemap(ByVal page As Integer, ByVal pageSize As Integer) As Sitemap

    ''' <summary>
    ''' Takes a selectedIDs list beside the date range and searchPhrase. GetDeliveryNoteProducts
    ''' below also takes a List(Of Integer).
    ''' </summary>
    Function GetPurchasedProductsOverview(ByVal customerID As Integer, ByVal headquatersID As Integer, ByVal dateFrom As Date, ByVal dateTo As Date, searchPhrase As String, selectedIDs As List(Of Integer)) As PurchasedProducts
    Function GetDeliveryNoteProduct(id As Integer) As DeliveryNoteProduct

    ''' <summary>
    ''' The list form returns List(Of DeliveryNoteProduct), while GetDeliveryNoteProduct above
    ''' returns a single DeliveryNoteProduct for one id.
    ''' </summary>
    Function GetDeliveryNoteProducts(ids As List(Of Integer)) As List(Of DeliveryNoteProduct)

    ''' <summary>
    ''' Keyed by an order number String, the same key as the first GetOrderDetail overload.
    ''' </summary>
    Function IsOrderPayedByGoPay(ByVal orderNumber As String) As Boolean

    Function GetForgottenPasswordEmailXSLT(ByVal language As Languages, ByVal defaultBranchID As Integer) As String
    Function GetRegistrationEmailXSLT(ByVal language As Languages, ByVal defaultBranchID As Integer) As String


    ''' <summary>
    ''' The Balikovna, DPD and PPL lookups share GetTransportZasilkovna's shape: no arguments and a
    ''' List(Of DeliveryServiceBranch) result.
    ''' </summary>
    Function GetTransportBalikovna() As List(Of DeliveryServiceBranch)
    Function GetTransportDPD() As List(Of DeliveryServiceBranch)
    Function GetTransportPPL() As List(Of DeliveryServiceBranch)

    ''' <summary>
    ''' Returns GroupIdsForSearchWithAdditionalInfo instead of a CatalogResult, and takes only
    ''' UserSettings of the settings objects. GetProductDetails turns that value into a
    ''' CatalogResult, so an ID search and a detail load are two calls. Its defaults match
    ''' SearchInSystem's: numberFulltextResults 500 and originalCodeContactID -1.
    ''' </summary>
    Function SearchInSystemIDs(ByVal searchPhrase As String,
                            ByVal searchType As Search.SearchTypes,
                            ByVal searchSubType As Search.SearchByNumberTypes,
                            ByVal userSettings As UserSettings,
                            ByVal areHiddenGroupsVisible As Boolean,
                            ByVal areHiddenProductsVisible As Boolean,
                               ByVal searchForOEWithStartsWith As Boolean,
                            ByVal lang As Languages,
                            Optional ByVal manufacturer As String = "",
                            Optional ByVal numberFulltextResults As Integer = 500,
                            Optional ByVal originalCodeContactID As Integer = -1) As GroupIdsForSearchWithAdditionalInfo

    ''' <summary>
    ''' Produces the same GroupIdsForSearchWithAdditionalInfo from TecDoc.Articles, so its result
    ''' also goes to GetProductDetails.
    ''' </summary>
    Function GetProductIDsByTecDocArticles(ByVal tecDocArticles As Ixleza.ERP.Entities.TecDoc.Articles) As GroupIdsForSearchWithAdditionalInfo
    Function GetProductDetails(idsWithInfo As GroupIdsForSearchWithAdditionalInfo, ByVal eshopSettings As EshopSettings, ByVal userSettings As UserSettings, ByVal crossSettings As CrossSettings, ByVal areHiddenGroupsVisible As Boolean, ByVal language As Languages) As CatalogResult
    ''' <summary>
    ''' GetConditionalItems and GetCodePromotions below both take UserSettings and a BasketContent.
    ''' The code member adds a code String and returns a PromotionCodeInfo instead of Promotions.
    ''' </summary>
    Function GetConditionalItems(ByVal userSettings As UserSettings, ByVal basketContent As BasketContent) As Ixleza.ERP.Marketing.Promotions.Promotions

    ''' <summary>
    ''' Returns an Integer category ID for a Partners.Suppliers.Data.TreeImportType, a branch and a
    ''' language.
    ''' </summary>
    Function GetUniversalPartsRootCategoryIDByType(ByVal type As Partners.Suppliers.Data.TreeImportType, branchID As Integer, ByVal lang As Languages) As Integer
    ''' <summary>
    ''' Takes no arguments and returns a List(Of Integer).
    ''' GetUniversalPartsCategoriesWizardDescription below takes an Integer id and a language.
    ''' </summary>
    Function GetUniversalPartsCategoryWizardIDs() As List(Of Integer)

    Function GetUniversalPartsCategoriesWizardDescription(ByVal id As Integer, ByVal language As Languages) As String
    ''' <summary>
    ''' Unlike GetInvoicePDF, it takes branchID and no wcfApiType or password. It still returns a
    ''' Byte array.
    ''' </summary>
    Function GetProductReturnPDF(ByVal customerID As Integer, ByVal headquatersID As Integer, ByVal branchID As Integer, ByVal productReturnID As Integer) As Byte()
    Function GetCodePromotions(ByVal code As String, ByVal userSettings As UserSettings, ByVal basketContent As BasketContent) As Ixleza.ERP.Marketing.Promotions.PromotionCode.PromotionCodeInfo

    ''' <summary>
    ''' state is an Integer, not a Boolean, and note is passed with it.
    ''' </summary>
    Sub SetDeliveryNoteConfirmation(ByVal id As Integer, ByVal state As Integer, ByVal note As String)

    ''' <summary>
    ''' ignoredDaysCount is an Integer passed with fromDate, beside customerID and headquatersID.
    ''' </summary>
    Function GetUnapprovedDeliveryNotesCount(ByVal customerID As Integer, ByVal headquatersID As Integer, ByVal fromDate As Date, ByVal ignoredDaysCount As Integer) As Integer
    Function GetUsedPromoCodes(ByVal customerID As Integer, ByVal basketID As Integer) As List(Of String)
    ''' <summary>
    ''' checkoutID is Int64, and the member is keyed by the same order number String that
    ''' ChangeOrderGatewayState takes.
    ''' </summary>
    Sub SetOrderGatewayCheckoutID(ByVal orderNumber As String, ByVal checkoutID As Int64)

    ''' <summary>
    ''' Takes a List(Of Integer) of product IDs and returns a Dictionary keyed by Integer, with a
    ''' List(Of StockDisposition) per key.
    ''' </summary>
    Function GetStockDispositionsWithoutDistributiveByProductIDs(ByVal productIDs As List(Of Integer)) As Dictionary(Of Integer, List(Of StockDisposition))
    Function GetUniversalPartsCategory(ByVal id As Integer, ByVal lang As NSCore.Culture.Languages) As CategoryItem
    ''' <summary>
    ''' Reads a customer ID by googleID. SetCustomerGoogleID below writes one keyed by email, and
    ''' RegisterCustomer also takes a googleID.
    ''' </summary>
    Function GetCustomerIDBasedOnGoogleID(googleID As String) As Integer
    Function GetCustomerCredentials(id As Integer) As LoginArgs
    Sub SetCustomerGoogleID(ByVal email As String, ByVal id As String)

    ''' <summary>
    ''' Both members take no arguments. The deadlines come back as DeliveryTimesToCustomer and the
    ''' time ranges as a List(Of GlobalSettingTimeRange).
    ''' </summary>
    Function GetAllTransportDeadlines() As DeliveryTimesToCustomer
    Function GetAllGlobalSettingTimeRange() As List(Of GlobalSettingTimeRange)

End Interface
End Namespace
