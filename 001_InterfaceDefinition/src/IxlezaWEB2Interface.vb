Imports System.ServiceModel
Imports System.Data.SqlClient
Imports Ixleza.SqlServer
Imports InterfaceDefinition.RALMETEC
Imports InterfaceDefinition.RALMETECWorldRegions
Imports InterfaceDefinition.RALMETECPartners
Imports InterfaceDefinition.RALMETECInformation
Imports InterfaceDefinition.RALMETECCurrency
Imports InterfaceDefinition.RALMETECBasket
Imports InterfaceDefinition.RALMETECAdministrator
Imports InterfaceDefinition.RALMETECNews
Imports InterfaceDefinition.Marketing
Imports InterfaceDefinition.RALMETECFinance
Imports InterfaceDefinition.RALMETECSetting
Imports InterfaceDefinition.RALMETECBonusSystem

''' <summary>
''' Besides members, this interface nests types: the login result, rights responses, an order
''' response structure and enums. Outside it they are named through it, for example
''' IxlezaWEB2Interface.LogInResponse.
''' </summary>
Public Interface IxlezaWEB2Interface

    ''' <summary>
    ''' vytvoří záhlaví objednávky a vrátí jeho ID, když se to nepovede, tak spadne.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CreateOrderHeader() As Integer

    ''' <summary>
    ''' Smaže rozbalanou objednávku bez uložených položek
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function DropOrderHeader(OrderID As Int32) As Boolean

    ''' <summary>
    ''' The parameter has no As clause, so it is typed Object and any value compiles. Nothing
    ''' checks at compile time that a partner ID is passed.
    ''' </summary>
    Function GetUserNationality(PartnerID) As String

    ''' <summary>
    ''' Vrací odkazy na TecDoc nebo nějaký jiný katalog
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SearchCustomLinks(registeredUser As Boolean) As InterfaceDefinition.RALMETEC.SearchLinks2

    ''' <summary>
    ''' Language-specific overload. A parameterless LoginTerms is declared further down.
    ''' </summary>
    ReadOnly Property LoginTerms(IDLang As Int32) As String

    ''' <summary>
    ''' Language-specific overload. A parameterless TradingTerms and HasTradingTerms are
    ''' declared further down.
    ''' </summary>
    ReadOnly Property TradingTerms(langID As Int32) As String

    ''' <summary>
    ''' Language-specific overload. A parameterless DeliveryTerms and HasDeliveryTerms are
    ''' declared further down.
    ''' </summary>
    ReadOnly Property DeliveryTerms(langID As Int32) As String

    ''' <summary>
    ''' Language-specific overload. A parameterless ReclamationTerms and HasReclamationTerms are
    ''' declared further down.
    ''' </summary>
    ReadOnly Property ReclamationTerms(langID As Int32) As String

    ''' <summary>
    ''' This is the interface's default property. Indexing a variable of this interface with an
    ''' integer, for example svc(1), calls TradingTermsInOrder without naming it.
    ''' </summary>
    Default ReadOnly Property TradingTermsInOrder(langID As Int32) As String

    Function WsImportRights(idPartner As Int32) As WsImportRightsResponse

    ReadOnly Property LogPerformance As Boolean

    ReadOnly Property UnregisteredPartnerTempID As Integer

    Sub UnregisteredPartnerCopyBasket(SessionID As String,
                                      IDPartner As Integer,
                                      IDProvozovna As Integer,
                                      us As UserSettingClass,
                                      IDlang As Ixleza.ElvaLia.Culture.Languages)

    ReadOnly Property Configuration As WEB2Configuration

    ReadOnly Property AssemblyVersion As String

    ''' <summary>
    ''' Obecné a globální nastavení
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property SettingGlobal As GlobalSettingClass

    ''' <summary>
    ''' uživatelské nastavení
    ''' </summary>
    ''' <param name="GlobalSetting"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property SettingUser(ByVal GlobalSetting As GlobalSettingClass, IDPartner As Integer, IDProvozovna As Integer, language As Ixleza.ElvaLia.Culture.Languages, ByVal ShowHideTransport As Boolean) As UserSettingClass

    ''' <summary>
    ''' Kontroluje jestli byly potvrzeny obchodní podmínky
    ''' </summary>
    ''' <param name="PartnerID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function OrderConfirmTradingTermsIsSet(PartnerID As Integer) As Boolean

    ''' <summary>
    ''' Resetuje potvrzení OT
    ''' </summary>
    ''' <param name="PartnerID"></param>
    ''' <remarks></remarks>
    Sub OrderConfirmTradingTermsReset(PartnerID As Integer)

    Sub OrderConfirmTradingTermsSetAll()

    ''' <summary>
    ''' Zjišťuje jestli máme blokovat zákazníka kvůli několikadenímu zpoždění,
    ''' pokud blokujeme, vrací seznam nezaplacených faktur po splatnosti
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function IsTransferBlocked(InfoUhrada As RALMETECPartners.PartnerPaymentType, IdPartner As Integer) As Boolean

    ''' <summary>
    ''' Vrátí list typu uživatelů vysvětlivky => jak se s ním v systému samostatně pracuje
    ''' (napr. provozovatel, centrala, většinou jeden záznam, člen nemá shodný text jako centrála)
    ''' </summary>
    ReadOnly Property CustomerType() As List(Of String)

    ''' <summary>
    ''' Přihlásí uživatele
    ''' </summary>
    ''' <param name="User"></param>
    ''' <param name="Pwd"></param>
    ''' <returns>enum loginResponse 1= ok, 2 = not exist, 4= blocked, 9 = error</returns>
    ''' <remarks></remarks>
    Function LogIn(ByVal User As String, ByVal Pwd As String, ByVal isDeveloper As Boolean, Optional ByVal securedBrowserMode As Boolean = False, Optional cpuID As String = "") As LogInResponse

    ''' <summary>
    ''' Optional defaults are compiled into each calling assembly. Changing False or "" here
    ''' does not affect callers until they are rebuilt. The same applies to LogInSalesmans.
    ''' </summary>
    Function LogInEmployees(User As String, Pwd As String, Optional securedBrowserMode As Boolean = False, Optional cpuID As String = "") As LogInResponse

    ''' <summary>
    ''' Same optional securedBrowserMode and cpuID defaults as LogInEmployees, with the same
    ''' rebuild rule for callers.
    ''' </summary>
    Function LogInSalesmans(User As String, Pwd As String, Optional securedBrowserMode As Boolean = False, Optional cpuID As String = "") As LogInResponse

    Function GetLiberatedIpAddresses() As HashSet(Of String)

    Function IsMySlave(ByVal partnerId As Integer, ByVal slaveId As Integer) As Boolean

    ''' <summary>
    '''  - nejvyšší sklad nahrazuje sklad ve kterém je běžný uživatel přihlášen sklad Centrální
    ''' </summary>
    ''' <param name="lang"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetTranslationStocks(ByVal lang As Ixleza.ElvaLia.Culture.Languages, userStock As Boolean, idPartner As Integer) As StockViewSetting

    Function GetDateTimeNow() As Date

    Function GetAdresaSidla() As Adresa

    Function SetLegalDataPrivaceConsent(id As Integer, idPartner As Integer, idBranch As Integer, consentType As Integer, timeStamp As Date, ipAdress As String, headers As String, state As Boolean) As Boolean

    Function GetLegalDataPrivaceConsent(idPartner As Integer, idBranch As Integer) As PrivacyConsent

    Function ShowGDPRInRegistration() As Boolean

    Function ShowGDPRinOrder() As Boolean

    Function GetGDPRMarketingPurposesConfirmationText(language As Ixleza.ElvaLia.Culture.Languages) As String

    Function GetGDPRPrivacyPolicyConfirmationText(language As Ixleza.ElvaLia.Culture.Languages) As String

    Function GetGDPRCookiesText(language As Ixleza.ElvaLia.Culture.Languages) As String

    Function GetCountBlockUnconfirmedInvoices(idPartner As Integer) As UnconfirmedInvoices

    Function GetCountUnconfirmedInvoices(idPartner As Integer) As UnconfirmedInvoices

    Function ConfirmAllUnconfirmedInvoices(idPartner As Integer, ip As String, dateFrom As Date, dateTo As Date, all As Boolean) As Boolean

    Function GetDbImage(type As RALMETEC.EshopImage.ImageTypes, id As Integer, lang As Ixleza.ElvaLia.Culture.Languages) As RALMETEC.EshopImage

    Function LoadMotobikeDropdownlist(idTreeParent As Integer) As DataTable

    Function LoadMotobikeTree(motoConnection As Integer, idParent As Integer, lang As Ixleza.ElvaLia.Culture.Languages) As List(Of Web.UI.WebControls.TreeNode)

    Function ShowPopupAfterLogin(idPartner As Integer) As Boolean

    Function GetAccountActivationStatus(GUID As String) As AccountActivationStatus

    Sub SetAccountActivated(GUID As String)

    Function GetAuDaConLicence() As String

    Function GetAuDaConDemoText() As String

    Sub UpdateQueryCounter(SessionGUID As String)

    Function GetTodayQueriesCount(IDPartner As Integer, IDProvozovna As Integer) As Integer

    ''' <summary>
    ''' Takes the full login result together with the session GUID. SaveLogOut takes the same
    ''' arguments.
    ''' </summary>
    Sub SaveLogin(UserInfo As LogInResponse, SessionGUID As String, IDAddress As String)

    Sub SaveLogOut(UserInfo As LogInResponse, SessionGUID As String, IDAddress As String)

    Sub ReinitLogedUser(SessionGUID As String)

    Sub SaveUserSetting(Setting As UserSettingClass)

    Sub AddEvent(SendEvent As Events)

    Function CheckEvent(CheckedEvent As Events) As Boolean

    Sub ClearEvent(SelectedEvent As Events)

    #Region "TecDoc"

    ''' <summary>
    ''' Vrací adresářovou strukturu
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetTecDocUserGroupsShortcuts(lang As String, country As String, engineID As Integer, IDPartner As Integer) As List(Of TecDocUserGroupShortcut)

    ''' <summary>
    ''' Převádí TecDocResult na WebCatalogResult s detaily
    ''' </summary>
    ''' <param name="Result"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function TecDocResultToWebCatalogResultAsync(Result As TecDocResult, StockSetting As StockViewSetting, ViewTecDocOtherNo As Boolean, TecDocResultTime As Long, logged As Boolean, US As UserSettingClass, gs As GlobalSettingClass, itemType As WebCatalogItem.WebCatalogItemSourceType, aciPartner As Integer, lang As Ixleza.ElvaLia.Culture.Languages) As Task(Of WebCatalogResult)

    ''' <summary>
    ''' Takes the same parameters as TecDocResultToWebCatalogResultAsync but returns the result
    ''' directly instead of a Task.
    ''' </summary>
    Function TecDocResultToWebCatalogResult(Result As TecDocResult, StockSetting As StockViewSetting, ViewTecDocOtherNo As Boolean, TecDocResultTime As Long, logged As Boolean, US As UserSettingClass, gs As GlobalSettingClass, itemType As WebCatalogItem.WebCatalogItemSourceType, aciPartner As Integer, lang As Ixleza.ElvaLia.Culture.Languages) As WebCatalogResult

    ''' <summary>
    ''' Naplňí web katalog result detaily
    ''' </summary>
    ''' <param name="Result"></param>
    ''' <param name="GS"></param>
    ''' <param name="US"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function WebCatalogResultToWebCatalogResultWithDetails(Result As WebCatalogResult, GS As GlobalSettingClass, US As UserSettingClass, UseEshopDiscount As Boolean, EshopPriceLevelBranch As Int32) As WebCatalogResult

    ''' <summary>
    ''' naplní web katalog result detaily verze s detailem obsahující seznam produktů pro jeden typ náhrady title a OENO
    ''' </summary>
    ''' <param name="Result"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function WebCatalogResultToWebCatalogResultWithDetails2(Result As WebCatalogResult, GS As GlobalSettingClass, US As UserSettingClass, UseEshopDiscount As Boolean, EshopPriceLevelBranch As Int32) As WebCatalogResult

    ''' <summary>
    ''' Naplní do web katalog result stavy skladů
    ''' </summary>
    ''' <param name="Result"></param>
    ''' <param name="StockSetting"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function WebCatalogResultToWebCatalogResultWithStockStates(Result As WebCatalogResult, StockSetting As StockViewSetting, US As UserSettingClass) As WebCatalogResult

    ''' <summary>
    ''' naplní web katalog result detaily verze s detailem obsahující seznam produktů pro
    ''' jeden typ náhrady title a OENO
    ''' </summary>
    ''' <param name="Result"></param>
    ''' <param name="StockSetting"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function WebCatalogResultToWebCatalogResultWithStockStates2(Result As WebCatalogResult, StockSetting As StockViewSetting, US As UserSettingClass) As WebCatalogResult

    ''' <summary>
    ''' Naplní do web katalog result parametry vozidel
    ''' </summary>
    ''' <param name="Result"></param>
    ''' <param name="US"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function WebCatalogResultAddCatalogTechnicalParameters(Result As WebCatalogResult, US As UserSettingClass) As WebCatalogResult

    ''' <summary>
    ''' Vrací počet obrázku přiřazeného ke skupině
    ''' </summary>
    ''' <param name="IDSkupina"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CatalogItemImagesCount(IDSkupina As Int32) As Int32

    ''' <summary>
    ''' Vrací počet obrázku přiřazeného ke skupině z JS řezu
    ''' </summary>
    ''' <param name="IDSkupina"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CatalogItemCustomImagesCount(IDSkupina As Int32) As Int32

    ReadOnly Property CatalogItemHasImage(IDSkupina As Int32) As Boolean

    ''' <summary>
    ''' Vrací ID prvního obrázku přiřazeného skupině
    ''' </summary>
    ''' <param name="IDSkupina"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CatalogItemFirstImageID(IDSkupina As Int32) As Int32

    ''' <summary>
    ''' obrázky skupiny
    ''' </summary>
    ''' <param name="IDSkupina"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CatalogItemImageList(ByVal IDSkupina As Integer) As CatalogItemImageList

    ReadOnly Property CatalogItemImage(ByVal ID As Integer, ByVal AbsPath As String, ByVal RelPath As String, ByVal Size As System.Drawing.Size, ByVal Thumbnail As Boolean) As CatalogItemImage

    ''' <summary>
    ''' Vrací obrazek podle pořadového Idx
    ''' </summary>
    ''' <param name="IDSkupina"></param>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CatalogItemImageIDbyImageIndex(ByVal IDSkupina As Int32, ByVal Index As Int32) As Int32

    ''' <summary>
    ''' Vrací obrazek podle pořadového Idx, který je vedený v custom imagelistu
    ''' </summary>
    ''' <param name="IDSkupina"></param>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CatalogCustomImageURLByImageIndex(ByVal IDSkupina As Int32, ByVal Index As Int32) As String

    ''' <summary>
    ''' Převádí web katalog položku s detaily na položku s plnými detaily
    ''' </summary>
    ''' <param name="Item"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CatalogItemToFullProductList(Item As WebCatalogItem, StockSetting As StockViewSetting, WithPrice As Boolean, US As UserSettingClass, EshopPriceLevelBranch As Int32) As CatalogItemDetailResult_FullList

    ''' <summary>
    ''' Overload that takes a whole WebCatalogResult instead of a single WebCatalogItem. The
    ''' other parameters and the return type are the same.
    ''' </summary>
    Function CatalogItemToFullProductList(Result As WebCatalogResult, StockSetting As StockViewSetting, WithPrice As Boolean, US As UserSettingClass, EshopPriceLevelBranch As Int32) As CatalogItemDetailResult_FullList

    ''' <summary>
    ''' Vrací seznam TD skupin/ProduktID který náhrady obsahují
    ''' </summary>
    ''' <param name="IDSkupina">ID skupiny která je předmětem zájmu, tj. která bude ze seznamu náhrad vyřazena</param>
    ''' <param name="IDOem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CatalogItemGetTailGroups(ByVal IDSkupina As Integer, IDOem As Integer) As CatalogItemTailGroupsResult

    ''' <summary>
    ''' The arguments come in the reverse order of CatalogItemGetTailGroups: IDOem first, then
    ''' IDSkupina. Both are Integer, so swapping them compiles without a warning.
    ''' </summary>
    Function CatalogItemGetTailGroups2(IDOem As Int32, ByVal IDSkupina As Integer) As CatalogItemTailGroups2

    ''' <summary>
    ''' Takes IDSkupina before IDOem, matching CatalogItemGetTailGroups and not
    ''' CatalogItemGetTailGroups2.
    ''' </summary>
    Function CatalogItemGetTailGroupItems(ByVal IDSkupina As Integer, IDOem As Integer, IDNazev As Integer, ParentItem As WebCatalogItem, US As UserSettingClass) As WebCatalogResult

    ''' <summary>
    ''' Doplní WebCatalog náhrad daty o skupinách na kterých se produkty nacházejí
    ''' </summary>
    ''' <param name="Result"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetTailGroupsInfo(Result As WebCatalogResult) As WebCatalogResult

    #End Region

    #Region "Univerzal"

    Function GetUniversalRootList(defaultIdBranch As Int32, treeID As Int32, lang As Ixleza.ElvaLia.Culture.Languages) As UniversalRootList

    Function GetUniversalRootTitle(defaultIdBranch As Int32, id As Int32, lang As Ixleza.ElvaLia.Culture.Languages) As String

    ''' <summary>
    ''' Vrací seznam složek
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetCatalogUniversalFolderListRoot(defaultIdBranch As Int32, parentRelationID As Int32, relationFiltration As Boolean, treeID As Int32, lang As Ixleza.ElvaLia.Culture.Languages, top As Boolean, marketType As Enums.MarketTypes) As CatalogUniversalPartsFolderList

    Function GetCatalogUniversalFolderList(defaultIdBranch As Int32, IDParentFolder As Int32, lang As Ixleza.ElvaLia.Culture.Languages, top As Boolean, marketType As Enums.MarketTypes, US As UserSettingClass) As CatalogUniversalPartsFolderList

    ''' <summary>
    ''' Vrací seznam produktů ve složce
    ''' </summary>
    ''' <param name="IDFolder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetCatalogUniversalPartList(defaultIdBranch As Int32, IDFolder As Int32, US As UserSettingClass, gs As GlobalSettingClass, lang As Ixleza.ElvaLia.Culture.Languages, topX As Int32, EshopID As Integer) As WebCatalogResult

    Function GetCatalogUniversalPartListByIDs(IDsList As List(Of Int32), US As UserSettingClass, gs As GlobalSettingClass, lang As Ixleza.ElvaLia.Culture.Languages, EshopID As Integer) As WebCatalogResult

    Function GetCatalogUniversalPartListCount(defaultIdBranch As Int32, IDFolder As Int32) As Int32

    ''' <summary>
    ''' najde top kategorie pro úvodní stánku
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetTopCategories(lang As Ixleza.ElvaLia.Culture.Languages, relPath As String, absPath As String, noImageRelPath As String, marketType As Enums.MarketTypes) As MenuItemsList

    ''' <summary>
    ''' Vrací seznam předků role kategorie
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetCategoryParents(id As Integer) As List(Of Int32)

    #End Region

    ''' <summary>
    ''' Vrací sazbu DPH pro danou skupinu
    ''' </summary>
    ''' <param name="IDSkupina"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CatalogItemDPHSazba(IDSkupina As Int32) As SazbaDPH

    ''' <summary>
    ''' Získává cenu pro konkrétního zákazníka a produkt
    ''' </summary>
    ''' <param name="IDSkupina"></param>
    ''' <param name="IDProdukt"></param>
    ''' <param name="US"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CatalogItemPrice(IDSkupina As Int32, IDProdukt As Int32, US As UserSettingClass) As InterfaceDefinition.RALMETEC.CatalogItemPrice

    ''' <summary>
    ''' Vrací dostupné množství konkrétního produktu
    ''' </summary>
    ''' <param name="IDSkupina"></param>
    ''' <param name="IDProdukt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CatalogItemAvailableQuantity(ByVal IDSkupina As Integer, ByVal IDProdukt As Integer, ByVal IDSklad As Integer, US As UserSettingClass) As Double

    ''' <summary>
    ''' Vrací údaje provozovny pro daného zákazníka
    ''' </summary>
    ''' <param name="IDProvozovna"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property AdresaProvozovny(ByVal IDProvozovna As Integer) As Adresa

    Function GetEmailStrediska(ByVal IDStredisko As Integer) As String

    ''' <summary>
    ''' Vrací platební způsob
    ''' </summary>
    ''' <param name="IDPartner"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property PartnerPaymentType(ByVal IDPartner As Integer) As PartnerPaymentType

    ''' <summary>
    ''' Returns a BasketAddItemResponse, while BasketAddMulti returns only an Int32.
    ''' </summary>
    Function BasketAddItem(SessionGUID As String, IDZakaznik As Int32, IDZakaznikProvozovna As Int32, Item As WebCatalogItem, Mnozstvi As AmountProductToDocument, Poznamka As String, ZakaznikIDSklad As Int32, HistoryItem As SearchHistoryItem, gs As GlobalSettingClass, us As UserSettingClass, suppressSearch As Boolean, Language As Ixleza.ElvaLia.Culture.Languages, SuggestedItemParentID As Int32, EshopPriceLevelBranch As Int32) As BasketAddItemResponse

    ''' <summary>
    ''' Returns an Int32, unlike the single-item BasketAddItem.
    ''' </summary>
    Function BasketAddMulti(SessionGUID As String, IDZakaznik As Int32, IDZakaznikProvozovna As Int32, wcr As WebCatalogResult, pairs As List(Of SearchPair), Poznamka As String, ZakaznikIDSklad As Int32, HistoryItem As SearchHistoryItem, gs As GlobalSettingClass, us As UserSettingClass) As Int32

    Sub BasketUpdateItemHistoryInfo(ID As Integer, HistoryInfo As SearchHistoryItemDescriptor)

    Sub BasketRemoveItem(ID As Integer)

    Sub BasketRemoveItemAndRefreshBasket(ID As Integer, us As UserSettingClass)

    Sub BasketClear(SessionGUID As String, IDPartner As Integer, IDProvozovna As Integer, RegisteredUser As Boolean)

    Sub BasketUpdateItem(ID As Integer, AddMJ As Double, Document As Enums.OrderDocumentAppl)

    Sub BasketRemoveItemByGroupID(SessionGUID As String, IDSkupina As Integer, IDPartner As Integer, IDProvozovna As Integer, RegisteredUser As Boolean)

    Sub BasketRemoveItemByProductID(SessionGUID As String, IDProdukt As Integer, IDPartner As Integer, IDProvozovna As Integer, RegisteredUser As Boolean)

    ''' <summary>
    ''' vrací počet prvků v košíku vázaný k produktu
    ''' </summary>
    ''' <param name="SessionGUID"></param>
    ''' <param name="IDSkupina"></param>
    ''' <returns></returns>
    ReadOnly Property BasketItemsCountByGroupID(SessionGUID As String, IDSkupina As Int32, IDPartner As Integer, IDProvozovna As Integer, RegisteredUser As Boolean) As Double

    ''' <summary>
    ''' vrací počet prvků v košíku vázaný k produktu
    ''' </summary>
    ''' <param name="SessionGUID"></param>
    ''' <param name="IDProdukt"></param>
    ''' <returns></returns>
    ReadOnly Property BasketItemsCountByProductID(SessionGUID As String, IDProdukt As Int32, IDPartner As Integer, IDProvozovna As Integer, RegisteredUser As Boolean) As Double

    ''' <summary>
    ''' vrací informace o košíku
    ''' </summary>
    ''' <param name="SessionGUID"></param>
    ''' <returns></returns>
    ReadOnly Property BasketInfo(SessionGUID As String, IDPartner As Integer, IDProvozovna As Integer, RegisteredUser As Boolean, IDParent As Integer) As BasketInfo

    ''' <summary>
    '''  pole d košíku
    ''' </summary>
    ''' <param name="SessionGUID"></param>
    ''' <returns></returns>
    ReadOnly Property BasketContent(SessionGUID As String, IDPartner As Integer, IDProvozovna As Integer, IDSklad As Integer, RegisteredUser As Boolean, us As UserSettingClass, lang As Ixleza.ElvaLia.Culture.Languages) As BasketContent

    ''' <summary>
    ''' Vrací pole košíku skupinovaně
    ''' </summary>
    ''' <param name="SessionGUID"></param>
    ''' <param name="IDPartner"></param>
    ''' <param name="IDProvozovna"></param>
    ''' <param name="RegisteredUser"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function BasketContentGrouped(SessionGUID As String, IDPartner As Integer, IDProvozovna As Integer, IDSklad As Integer, RegisteredUser As Boolean, us As UserSettingClass, lang As Ixleza.ElvaLia.Culture.Languages) As BasketContentGrouped

    Function SearchInSystemToWebCatalogResult(Kod As String, Rezim As Enums.SearchModeTextPosition, Location As Enums.CatalogSearchLocation, FilterBrands As Boolean, FilteredBrand As String, StockSetting As StockViewSetting, US As UserSettingClass, gs As GlobalSettingClass, lang As Ixleza.ElvaLia.Culture.Languages, edi As Boolean, ignoreOnShopCond As Boolean) As WebCatalogResult

    Function SearchInSystemToWebCatalogResult2(Kod As String, FilterBrands As Boolean, FilteredBrand As String, StockSetting As StockViewSetting, US As UserSettingClass, gs As GlobalSettingClass, lang As Ixleza.ElvaLia.Culture.Languages, edi As Boolean, ignoreOnShopCond As Boolean) As WebCatalogResult

    ''' <summary>
    ''' Vyhledávání Multi
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <param name="Kod"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SearchInSystemToWebCatalogResultMulti(ID As Int32, Kod As List(Of SearchPair), StockSetting As StockViewSetting, US As UserSettingClass, edi As Boolean, allowDuplicity As Boolean, NotOnStockItemNotAdded As Boolean) As WebCatalogResult

    ''' <summary>
    ''' Hleda položky které se mají naskladnit ( nejdříve ID, poté JKPOV)
    ''' </summary>
    ''' <param name="iID"></param>
    ''' <param name="jkpov"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SearchInSystemToWebCatalogItemByID(iID As Integer, jkpov As String, dodal As Int32, StockSetting As StockViewSetting, US As UserSettingClass, gs As GlobalSettingClass) As WebCatalogItem

    Function GetItemByID(id As Int32, gs As GlobalSettingClass, us As UserSettingClass) As WebCatalogItem

    ''' <summary>
    ''' Vyhledávání podle kódu
    ''' </summary>
    ''' <param name="code"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SearchInSystemToDataTable(code As String) As DataTable

    ''' <summary>
    ''' vyhledávání doporočených položek
    ''' </summary>
    ''' <param name="codes"></param>
    ''' <param name="categoryPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SearchInRecommendedToWebCatalogResult(partnerID As Integer, codes As List(Of String), codesCount As Int32, categoryPath As String, categoryCount As Int32, joinedCategoryCount As Int32, topCategoryCount As Int32, basketCount As Int32, ss As StockViewSetting, US As UserSettingClass) As WebCatalogResult

    Function GetReviewsByGroupID(id As Int32, gs As GlobalSettingClass, us As UserSettingClass) As List(Of ReviewPost)

    ''' <summary>
    ''' Nový příspěvek
    ''' </summary>
    ''' <param name="userId"></param>
    ''' <param name="groupId"></param>
    ''' <param name="subject"></param>
    ''' <param name="body"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function AddNewReview(userId As Int32, groupId As Int32, subject As String, body As String) As String

    Function ApproveReview(securityGUID As String) As Boolean

    Function DeleteReview(securityGUID As String) As Boolean

    Function SearchInBearingsToWebCatalogResult(code As String, brand As String, StockSetting As StockViewSetting, US As UserSettingClass) As WebCatalogResult

    ''' <summary>
    ''' TOP lišty produktů
    ''' </summary>
    ''' <param name="topX"></param>
    ''' <param name="ss"></param>
    ''' <param name="US"></param>
    ''' <param name="maloobchod"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetTopSellProducts(topX As Int32, ss As StockViewSetting, US As UserSettingClass, maloobchod As Boolean) As WebCatalogResult

    ''' <summary>
    ''' Vrací nově naskladněné produkty
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetNewProducts(topX As Int32, ss As StockViewSetting, US As UserSettingClass, maloobchod As Boolean) As WebCatalogResult

    Function GetRecommendedProducts(IDSkupina As Int32, topX As Int32, ss As StockViewSetting, US As UserSettingClass) As WebCatalogResult

    ''' <summary>
    ''' Automaticky vyhledaná náhrada
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SearchInSystemReplacingToWebCatalogResult(IDPartner As Integer, IDSkupina As Int32, gs As GlobalSettingClass, US As UserSettingClass, ignoreOnShopCond As Boolean, Optional IDlang As Ixleza.ElvaLia.Culture.Languages = Ixleza.ElvaLia.Culture.Languages.cs) As WebCatalogResult

    Function GetSystemPartsToWebCatalogResult(IDSkupina As Int32, StockSetting As StockViewSetting, US As UserSettingClass) As WebCatalogResult

    Function SearchInCrossToWebCatalogResult(Kod As String, HledatOE As Boolean, HledatSkupiny As Boolean, HledatProdukty As Boolean, Metoda As Enums.SearchModeTextPosition, US As UserSettingClass) As WebCatalogResult

    ''' <summary>
    ''' potřeby vyhledávací nápovědy vrací pole značek
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetSystemBrandList() As Collection

    ''' <summary>
    ''' 17.11.2011
    ''' parametry partnera
    ''' </summary>
    ''' <remarks></remarks>
    ReadOnly Property NastaveniPartnera(ByVal ID As Int32) As NastaveniPartnera

    Function GetCountryList(Optional lang As String = "") As CountryList

    Function GetTransportName(ByVal IDDoprava As Integer) As String

    ''' <summary>
    ''' Unlike the other two overloads, this one takes no partner ID.
    ''' </summary>
    Function GetTransportList(PaymentType As PartnerPaymentType, IDStredisko As Integer, IDlang As Int32, CountryID As Integer) As Dopravy

    ''' <summary>
    ''' This overload and the next differ only in the type of the last argument, Boolean here
    ''' and String there. A Boolean selects this one and a String the next.
    ''' </summary>
    Function GetTransportList(PaymentType As PartnerPaymentType, PartnerID As Integer, IDStredisko As Integer, IDlang As Int32, CountryID As Integer, ShowHideTransport As Boolean) As Dopravy

    ''' <summary>
    ''' Selected when the last argument is a String, the stock. Passing a Boolean picks the
    ''' overload above.
    ''' </summary>
    Function GetTransportList(PaymentType As PartnerPaymentType, IDPartner As Integer, IDStredisko As Integer, IDlang As Int32, CountryID As Integer, Stock As String) As Dopravy

    ''' <summary>
    ''' Vrací ID předvoleného způsobu dopravy
    ''' </summary>
    ''' <param name="partnerID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetPreSelectionTransport(partnerID As Integer, IDPartnerProvozovna As Integer) As Int32

    ''' <summary>
    ''' Vrací cenu a další informace o dopravě
    ''' </summary>
    ''' <param name="partnerID"></param>
    ''' <param name="transportID"></param>
    ''' <param name="orderPriceWithVat"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetTransportPrice(partnerID As Integer, transportID As Integer, orderPriceWithVat As Double) As DopravaCena

    Function GetPartnerBranchList(IDPartner As Integer) As Provozovny

    Function GetRecipientSetting(IDPartner As Integer, IDProvozovna As Integer) As RecipientSetting

    Function GetTurnover(IDPartner As Integer) As PartnerSellInfo

    ''' <summary>
    ''' Vrací povolené druhy objednávek pro partnera
    ''' </summary>
    ''' <param name="IDPartner"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetOrderTypes(IDPartner As Integer, IDProvozovna As Integer, transportId As Integer) As List(Of DruhObjednavky)

    Function GetPartnerLogos(relPath As String, absPath As String) As List(Of String)

    ''' <summary>
    ''' A value type: assigning or returning it copies both fields. When nothing is set, OrderID
    ''' is 0 and OrderNumber is Nothing.
    ''' </summary>
    Structure OrderCreateResponse

        ''' <summary>
        ''' ID objednávky
        ''' </summary>
        ''' <remarks></remarks>
        Dim OrderID As Integer

        ''' <summary>
        ''' název objednávky
        ''' </summary>
        ''' <remarks></remarks>
        Dim OrderNumber As String

    End Structure

    ''' <summary>
    ''' Returns the OrderCreateResponse structure by value, so changing the returned copy does
    ''' not affect anything held by the implementation.
    ''' </summary>
    Function OrderCreate(params As OrderSendConfigurate, Polozky As BasketContent) As OrderCreateResponse

    ''' <summary>
    ''' Vrací seznam objednávek
    ''' </summary>
    ''' <param name="IDPartner"></param>
    ''' <param name="DateFrom"></param>
    ''' <param name="DateTo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property OrderList(IDPartner As Int32, IDProvozovna As Int32, DateFrom As DateTime, DateTo As DateTime, PendingOnly As Boolean, IDlang As Ixleza.ElvaLia.Culture.Languages, ByVal typeOfPrice As Enums.PriceType) As OrderList

    ''' <summary>
    ''' Vrací detail objednávky
    ''' </summary>
    ''' <remarks></remarks>
    ReadOnly Property OrderDetail(ByVal Order As Order, IDlang As Ixleza.ElvaLia.Culture.Languages, idPartner As Integer, ByVal typeOfPrice As Enums.TypeOfPriceInOrder) As Order

    ''' <summary>
    ''' Vrací detail objednávky podle čísla
    ''' </summary>
    ''' <param name="IDPartner"></param>
    ''' <param name="OrderID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property OrderDetail2(ByVal IDPartner As Integer, ByVal IDProvozovna As Integer, ByVal OrderID As String, IDlang As Ixleza.ElvaLia.Culture.Languages, ByVal typeOfPrice As Enums.TypeOfPriceInOrder) As Order

    Function GetOrderInfo(ByVal ID As Integer) As WSExchange.WSExchangeOrders.OrderInfo

    Function GetOrderChildLogin(IDOrder As Integer) As String

    Function SendOrderAgain(order As Order) As String

    Function GetPendingOrdersCount(IDPartner As Integer, IDProvozovna As Integer) As Int32

    ''' <summary>
    ''' Váliduje položky objednávky vrací chybně zadané položky a náhrady
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ValidateItems(ByVal ItemsToValidate As WSExchange.WSExchangeOrders.OrderItemsValidation, SearchSimilar As Boolean, SearchRemoveSpace As Boolean) As WSExchange.WSExchangeOrders.OrderItemsValidation

    ''' <summary>
    ''' Váliduje položky objednávky vrací chybně zadané položky a náhrady (nově s ID zákazníka)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ValidateItems2(CustomerID As Integer, ByVal ItemsToValidate As WSExchange.WSExchangeOrders.OrderItemsValidation2, SearchSimilar As Boolean, SearchRemoveSpace As Boolean) As WSExchange.WSExchangeOrders.OrderItemsValidation2

    ''' <summary>
    ''' Váliduje položky objednávky vrací chybně zadané položky a náhrady
    ''' dědí práva od zákazníka
    ''' </summary>
    ''' <param name="ItemsToValidate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ValidateItemsPublic(ItemsToValidate As WSExchange.WSExchangeOrders.OrderItemsValidation, SearchSimilar As Boolean, SearchRemoveSpace As Boolean) As WSExchange.WSExchangeOrders.OrderItemsValidation

    ''' <summary>
    '''  Vložení objednávky Ixleza WEB
    ''' </summary>
    ''' <returns>ORDERID</returns>
    ''' <remarks></remarks>
    Function InsertOrder(ByVal CustomerID As Int32, ByVal CustomerIDBranch As Int32, ByVal CustomerMessage As String, ByVal ItemsToOrder As WSExchange.WSExchangeOrders.OrderRequest, SearchSimilar As Boolean, SearchRemoveSpace As Boolean, language As Ixleza.ElvaLia.Culture.Languages, globalSetting As GlobalSettingClass) As WSExchange.WSExchangeOrders.OrderRequest.OrderRequestResponse

    ''' <summary>
    ''' Vložení objednávky 
    ''' </summary>
    ''' <returns>ORDERID</returns>
    ''' <remarks></remarks>
    Function InsertOrder2(ByVal CustomerID As Int32, ByVal CustomerIDBranch As Int32, ByVal CustomerMessage As String, ByVal OrderType As DruhObjednavky, ByVal ItemsToOrder As WSExchange.WSExchangeOrders.OrderRequest, SearchSimilar As Boolean, SearchRemoveSpace As Boolean, language As Ixleza.ElvaLia.Culture.Languages, globalSetting As GlobalSettingClass) As WSExchange.WSExchangeOrders.OrderRequest.OrderRequestResponse

    ''' <summary>
    ''' Vložení objednávky 2 Ixleza Web
    ''' </summary>
    ''' <returns>ORDERID</returns>
    ''' <remarks></remarks>
    Function InsertOrder3(ByVal CustomerID As Int32, ByVal CustomerIDBranch As Int32, ByVal CustomerMessage As String, ByVal OrderType As DruhObjednavky, ByVal ItemsToOrder As WSExchange.WSExchangeOrders.OrderRequest, SearchSimilar As Boolean, SearchRemoveSpace As Boolean) As WSExchange.WSExchangeOrders.OrderRequest.OrderRequestResponse3

    ''' <summary>
    ''' Vložení objednávky 
    ''' </summary>
    ''' <returns>ORDERID</returns>
    ''' <remarks></remarks>
    Function InsertOrder4(ByVal CustomerID As Int32, ByVal CustomerIDBranch As Int32, ByVal CustomerMessage As String, ByVal OrderType As DruhObjednavky, ByVal ItemsToOrder As WSExchange.WSExchangeOrders.OrderRequest, SearchSimilar As Boolean, SearchRemoveSpace As Boolean, ByVal IDTransport As Integer, ByVal globalSetting As GlobalSettingClass) As WSExchange.WSExchangeOrders.OrderRequest.OrderRequestResponse3

    ''' <summary>
    ''' Vložení objednávky 
    ''' </summary>
    ''' <returns>ORDERID</returns>
    ''' <remarks></remarks>
    Function InsertOrder5(ByVal CustomerID As Int32, ByVal CustomerIDBranch As Int32, ByVal CustomerMessage As String, ByVal OrderType As DruhObjednavky, ByVal ItemsToOrder As WSExchange.WSExchangeOrders.OrderRequest, SearchSimilar As Boolean, SearchRemoveSpace As Boolean, ByVal IDTransport As Integer, ByVal Adresa_ODB_Nazev As String, ByVal Adresa_ODB_Ulice As String, ByVal Adresa_ODB_Mesto As String, ByVal Adresa_ODB_PSC As String, ByVal Adresa_ODB_Stat As String, ByVal Adresa_ODB_ICO As String, ByVal Adresa_ODB_DIC As String, ByVal Adresa_ODB_Tel As String, ByVal Adresa_PRJ_Nazev As String, ByVal Adresa_PRJ_Ulice As String, ByVal Adresa_PRJ_Mesto As String, ByVal Adresa_PRJ_PSC As String, ByVal Adresa_PRJ_Stat As String) As WSExchange.WSExchangeOrders.OrderRequest.OrderRequestResponse3

    Function OrderToDeliveryNote(ByVal IDOrder As Int32, ByVal IDSklad As Int32, ByVal IDStredisko As Int32) As DeliveryNote

    Function OrdersToDeliveryNotes(IDOrders As List(Of Int32)) As List(Of Int32)

    ''' <summary>
    ''' Vrací seznam faktur
    ''' </summary>
    ''' <param name="IDPartner"></param>
    ''' <param name="DateFrom"></param>
    ''' <param name="DateTo"></param>
    ''' <param name="overdueOnly">vrátí neuhrazené faktury po termínu splatnosti</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property InvoiceList(ByVal IDPartner As Integer, ByVal IDProvozovna As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime, Doklad As String, KodZbozi As String, overdueOnly As Boolean, LockedOnly As Boolean, ByVal IDlang As Ixleza.ElvaLia.Culture.Languages, unconfirmedInvoice As Boolean, Optional DocumentType As Enums.DocumentTypes = Enums.DocumentTypes._NA) As InvoiceList

    ''' <summary>
    ''' Vrací detail faktry
    ''' </summary>
    ''' <param name="Invoice">Faktura (jako prázdný kontejner s valid ID)</param>
    ''' <param name="IDlang"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property InvoiceDetail(ByVal Invoice As Invoice, ByVal IDlang As Ixleza.ElvaLia.Culture.Languages, Optional id As Integer = -1) As Invoice

    ''' <summary>
    ''' Vrací detail faktury podle ID partnera a faktury
    ''' </summary>
    ''' <param name="IDPartner"></param>
    ''' <param name="InvoiceID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property InvoiceDetail2(ByVal IDPartner As Integer, ByVal IDProvozovna As Integer, ByVal InvoiceID As String, ByVal IDlang As Ixleza.ElvaLia.Culture.Languages) As Invoice

    Function GetOverdueInvoicesCount(ByVal IDPartner As Integer, ByVal IDProvozovna As Integer) As Integer

    ''' <summary>
    ''' Vrací stav pohledávek partnera
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetDebt(ByVal IDPartner As Integer) As PartnerDebt

    ''' <summary>
    ''' Vrací příznak, že partnera stále můžu obsluhovat
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetDebtWithToleration(ByVal IDPartner As Integer) As Boolean

    ''' <summary>
    ''' Vytvoří tabulku seznamu faktur
    ''' </summary>
    ''' <param name="dateFrom"></param>
    ''' <param name="dateTo"></param>
    ''' <param name="idPartner"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CreateInvoicesListPDF(ByVal dateFrom As DateTime, ByVal dateTo As DateTime, ByVal idPartner As Integer, ByVal idProvozovna As Integer, relFolder As String, absFolder As String, reportBaseFolder As String, reportBaseLang As String) As String

    ''' <summary>
    ''' Tiskne seznam faktur a doddacích listů v CSV pro VELVALOR
    ''' </summary>
    ''' <param name="IDDoklad"></param>
    ''' <param name="IDlang"></param>
    ''' <param name="relFolder"></param>
    ''' <param name="absFolder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ExportToCSVForVelvalor(ByVal IDDoklad As Int32, ByVal IDlang As Ixleza.ElvaLia.Culture.Languages, ByVal relFolder As String, ByVal absFolder As String) As String

    ''' <summary>
    ''' Vrací seznam dodacích listů
    ''' </summary>
    ''' <param name="IDPartner"></param>
    ''' <param name="DateFrom"></param>
    ''' <param name="DateTo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property DeliveryNoteList(ByVal IDPartner As Integer, ByVal IDProvozovna As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime, Doklad As String, KodZbozi As String, gs As GlobalSettingClass, us As UserSettingClass, notConfirmedOnly As Boolean) As DeliveryNoteList

    ''' <summary>
    ''' Vrací detail dodacího listu
    ''' </summary>
    ''' <param name="DeliveryNote"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property DeliveryNoteDetail(ByVal DeliveryNote As DeliveryNote, gs As GlobalSettingClass, us As UserSettingClass) As DeliveryNote

    ''' <summary>
    ''' Vrací detail dodacího listu podledodacího listu
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property DeliveryNoteDetail2(IDPartner As Integer, ByVal IDProvozovna As Integer, ByVal DeliveryNoteID As String, gs As GlobalSettingClass, us As UserSettingClass) As DeliveryNote

    Function GetShippingPackageList(PartnerID As Integer, cust As Boolean, DateFrom As Date, DateTo As Date, packageID As String, notConfirmedOnly As Boolean, lang As Ixleza.ElvaLia.Culture.Languages, langDef As Ixleza.ElvaLia.Culture.Languages) As ShippingPackageList

    Function GetShippingPackageItems(partnerID As Integer, packageID As String) As ShippingPackageItemList

    Function GetNotConfirmedPackagesCount(PartnerID As Integer) As Integer

    Function GetShippingPackageTypes(lang As Ixleza.ElvaLia.Culture.Languages) As List(Of ShippingPackageType)

    Function ShippingPackageAdd(partnerID As Integer, prijemce As String, typBaliku As String, poznamka As String) As ShippingPackageDetail

    Function ShippingPackageConfirm(partnerID As Integer, packageID As String) As Boolean

    Function GetLoyaltyAgreement(IDPartner As Integer) As LoyaltyAgreement

    Function GetTransportCountdown(IDPartner As Integer) As TransportCountdown

    ''' <summary>
    ''' Vrací seznam aktualit
    ''' </summary>
    ''' <param name="domain"></param>
    ''' <param name="ImgAbsPath"></param>
    ''' <param name="ImgRelPath"></param>
    ''' <param name="GS"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property News(ByVal domain As String, ByVal ImgAbsPath As String, ByVal ImgRelPath As String, ByVal GS As GlobalSettingClass, bannerCategory As Integer, size As System.Drawing.Size, sizeTh As System.Drawing.Size, maloobchod As Boolean) As NewsList

    ''' <summary>
    ''' Vrací detail aktuality
    ''' </summary>
    ''' <param name="IDNews"></param>
    ''' <param name="ImgAbsPath"></param>
    ''' <param name="ImgRelPath"></param>
    ''' <param name="GS"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property NewsDetail(ByVal IDNews As Integer, US As UserSettingClass, ByVal ImgAbsPath As String, ByVal ImgRelPath As String, ByVal GS As GlobalSettingClass, size As System.Drawing.Size, sizeTh As System.Drawing.Size) As NewsItem

    ''' <summary>
    ''' Vrací seznam aktualit
    ''' </summary>
    ''' <param name="domain"></param>
    ''' <param name="ImgAbsPath"></param>
    ''' <param name="ImgRelPath"></param>
    ''' <param name="GS"></param>
    ''' <param name="bannerCategory"></param>
    ''' <param name="size"></param>
    ''' <param name="sizeTh"></param>
    ''' <param name="ActualPage"></param>
    ''' <param name="NewsTypes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function News8(IDPartner As Integer, domain As String, ImgAbsPath As String, ImgRelPath As String, GS As GlobalSettingClass, bannerCategory As Integer, size As System.Drawing.Size, sizeTh As System.Drawing.Size, ActualPage As Enums.PageType, NewsTypes As List(Of InterfaceDefinition.RALMETECNews.NewsItemType), RegisteredUser As Boolean, DisplayType As NewsDisplayType, lang As Integer, maloobchod As Boolean, idStredisko As Int32) As NewsList

    Function NewsDetail8(ByVal IDNews As Int32, lang As Integer) As NewsItem

    Function GetActionsPartsList(IDAction As Integer, US As UserSettingClass, gs As GlobalSettingClass, lang As Ixleza.ElvaLia.Culture.Languages, Optional count As Integer = 0) As WebCatalogResult

    Function GetActionsPartsListWithOutDetails(IDAction As Integer, US As UserSettingClass, gs As GlobalSettingClass, lang As Ixleza.ElvaLia.Culture.Languages, Optional count As Integer = 0) As WebCatalogResult

    ''' <summary>
    ''' číslo účtu dle zadaného ID
    ''' </summary>
    ''' <param name="PartnerID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetPartnerAccountNumber(PartnerID As Integer) As String

    ''' <summary>
    ''' Vrací custom jazyk pro export na MEVISy
    ''' </summary>
    ''' <param name="LangISO"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetCustomLanguage(LangISO As String) As String

    ''' <summary>
    ''' Vrací číslo Selbenix odběratele pro import objednávek
    ''' </summary>
    ''' <param name="PartnerID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Get_repl_id_oddzial(PartnerID As Int32) As String

    ''' <summary>
    ''' Vrací ID odběratele
    ''' </summary>
    ''' <param name="PartnerID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetPartnerReplID(PartnerID As Int32) As Int32

    ''' <summary>
    ''' Vrací Numer odbiorcy pro import objednávek
    ''' </summary>
    ''' <param name="PartnerID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetPartnerNumerOdbiorcy(PartnerID As Int32) As Int32

    Function WsExportRights(idPartner As Integer) As WsExportRightsResponse

    ''' <summary>
    ''' Vrací seznam shortcutů
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetShortcutsList() As List(Of ShortcutItem)

    ''' <summary>
    ''' Historie hledaných položek
    ''' </summary>
    ''' <param name="IDPartner"></param>
    ''' <param name="Type"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property SearchHistory2(ByVal IDPartner As Integer, IDProvozovna As Integer, ByVal Type As SearchHistoryType) As SearchHistory2

    ''' <summary>
    ''' Historie hledaných položek
    ''' </summary>
    ''' <param name="IDPartner"></param>
    ''' <param name="Type"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property SearchHistory(ByVal IDPartner As Integer, IDProvozovna As Integer, ByVal Type As SearchHistoryType) As SearchHistory

    ''' <summary>
    ''' Vrací detail historie
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property SearchHistoryItem(ByVal ID As Integer) As SearchHistoryItem

    Sub SearchHistoryAdd(ByVal IDPartner As Integer, IDProvozovna As Integer, ByVal Item As SearchHistoryItem)

    ''' <summary>
    ''' Přidává do historie hledaných položek
    ''' </summary>
    Sub SearchHistoryAdd2(ByVal IDPartner As Integer, IDProvozovna As Integer, ByVal Item As SearchHistoryItem)

    Function IsIPAddressBlocked(ByVal IP As String) As Boolean

    ''' <summary>
    ''' Vrací stav a jiné informace o věrnostních bodech
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property BonusInfo(US As UserSettingClass) As BonusPoints

    ''' <summary>
    ''' Metadata o vozidlech - přidá zástupný symbol
    ''' </summary>
    ''' <param name="CustomerID"></param>
    ''' <param name="Item"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function EnhancedInfo_SPZ_Add(CustomerID As Integer, Item As EnhancedInfo_SPZ_ListItem) As Boolean

    ''' <summary>
    ''' Metadata o vozidlech - upravuje ID položku
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <param name="Item"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function EnhancedInfo_SPZ_Update(ID As Integer, Item As EnhancedInfo_SPZ_ListItem) As Boolean

    ''' <summary>
    ''' Metadata o vozidlech - ruší ID položku
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function EnhancedInfo_SPZ_Delete(ID As Integer) As Boolean

    ''' <summary>
    ''' Uloží položku objednávky do tabulky EnhancedInfo_SPZ_HistoryInfo(item, MotoID)
    ''' </summary>
    ''' <param name="CustomerID"></param>
    ''' <param name="item"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function EnhancedInfo_SPZ_AddHistoryInfo(CustomerID As Integer, item As BasketItem) As Boolean

    ''' <summary>
    '''  Vrací položky historického záznamu
    ''' </summary>
    ''' <param name="CustomerID"></param>
    ''' <returns></returns>
    ReadOnly Property EnhancedInfo_SPZ_HistoryInfo(CustomerID As Integer, SPZID As Integer, JustToCar As Boolean) As EnhancedInfo_SPZ_HistoryList

    ''' <summary>
    '''  Vrací položku vozidla
    ''' </summary>
    ''' <returns></returns>
    ReadOnly Property EnhancedInfo_SPZ(ID As Integer) As EnhancedInfo_SPZ_ListItem

    ''' <summary>
    ''' Seznam položek - aktualizace
    ''' </summary>
    ''' <param name="CustomerID"></param>
    ''' <returns></returns>
    ReadOnly Property EnhancedInfo_SPZ_List(CustomerID As Integer) As EnhancedInfo_SPZ_List

    ''' <summary>
    ''' Vrací seznam ke stažení
    ''' </summary>
    ''' <remarks></remarks>
    ReadOnly Property DownloadsList() As DownloadsList

    ''' <summary>
    ''' Vrací seznam ke stažení
    ''' </summary>
    ''' <remarks></remarks>
    ReadOnly Property ToolsCatalogueList() As DownloadsList

    ReadOnly Property DownloadGroupsList(defaulIdBranch As Int32, lang As String) As DownloadGroupsList

    ''' <summary>
    ''' Vrací seznam SPZ
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SpzList(CustomerID As Integer) As SpzList

    ''' <summary>
    ''' Aktualizuje položku podle ID
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <param name="spz"></param>
    ''' <param name="vin"></param>
    ''' <param name="description"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SpzUpdate(ID As Integer, spz As String, vin As String, description As String) As Boolean

    ''' <summary>
    ''' Vrací true když login je unikátní
    ''' </summary>
    ''' <param name="username"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function IsUsernameUnique(username As String) As Boolean

    ''' <summary>
    ''' Vrací informace o kontaktním centru
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetContactCenterInfo(IDPartner As Integer) As ContactCenter

    Function RegisterNewClient(IsRetail As Boolean, ClientType As Enums.RegisteredClientType, ParentID As Integer, OdbJmeno As String, OdbPrijmeni As String, OdbNazev As String, OdbAdresa As String, OdbMesto As String, OdbPSC As String, OdbStat As String, OdbIDStat As Int32, OdbIC As String, OdbDIC As String, OdbICDPH As String, OdbPhoneNumber As String, VATPayer As Boolean, ShipAddressType As Enums.ShipToAdress, PrjNazev As String, PrjAdresa As String, PrjMesto As String, PrjPSC As String, PrjStat As String, PrjIDStat As Integer, TransportationID As Integer, Login As String, PWD1 As String, PWD2 As String, SendOrderConfirm As Boolean, OrderEmail As String, RegistrationEmail As String, AutoConfirmRegistration As Boolean, GS As GlobalSettingClass, Poznamka As String, KontSkupinaID As Integer, Discount As Integer, Margin As Double, IDDodAdresa As Int32, ViewTypePricesForChild As Boolean, Stredisko As Int32, StockViewType As Ixleza.ERP.Ecommerce.StockViewTypes, DefaultCustomerWarehouse As Integer, DefaultPriceLevel As Integer) As RegistrationResponse

    Function EditClient(IDPartner As Integer, OdbNazev As String, OdbAdresa As String, OdbMesto As String, OdbPSC As String, OdbStat As String, OdbIDStat As Int32, OdbIC As String, OdbDIC As String, OdbICDPH As String, OdbPhoneNumber As String, VATPayer As Boolean, TransportID As Int32, Login As String, PWD1 As String, PWD2 As String, SendOrderConfirm As Boolean, OrderEmail As String, RegistrationEmail As String, Poznamka As String, Margin As Double, GS As GlobalSettingClass) As RegistrationResponse

    Function RegistrationValidateEmail(Email As String, IDCountry As Integer) As RegistrationValidatonResponse

    Function RegistrationValidateIdentNumber(IdentNumber As String, IDCountry As Integer) As RegistrationValidatonResponse

    Function CheckCompanyIdentExists(IdentNumber As String) As Integer

    Function CheckCompanyCountry() As String

    Function CheckedCompanyNextStep() As Boolean

    Function RegistrationValidateName(Name As String) As RegistrationValidatonResponse

    Function RegistrationValidateLoginNameExists(LoginName As String, ExcludedID As Int32) As Boolean

    ''' <summary>
    ''' Vrací seznam zákazníků pod konkrétním účtem
    ''' </summary>
    ''' <param name="IDParent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CustomerList(IDParent As Integer, Search As String, TopSelect As Int32) As List(Of CustomerListItem)

    ''' <summary>
    ''' Vrací seznam zákazníků pod konkrétním účtem
    ''' </summary>
    ''' <param name="IDParent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CustomerListLikeAdmin(IDParent As Integer, Search As String, TopSelect As Int32) As List(Of CustomerListItem)

    ''' <summary>
    ''' Vrací seznam zákazníků pod konkrétním účtem
    ''' </summary>
    ''' <param name="IDParent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CustomerListLikeAdminSale(IDParent As Integer, Search As String, TopSelect As Int32) As List(Of CustomerListItem)

    ''' <summary>
    ''' Vrací seznam cenových skupin pod konkrétním účtem
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetDiscountItems(ID As Integer, Typ As Produkty.Enums.UrovenSkladu) As DiscountItemsList

    Function GetDiscountItemsInclValues(IDPartner As Integer) As DiscountItemsInclValuesList

    Sub SetDiscountItem(PartnerID As Integer, ID As Integer, Typ As Produkty.Enums.UrovenSkladu, Discount As Double, MinMargin As Double)

    Sub DeleteDiscountItem(PartnerID As Integer, ID As Integer)

    ''' <summary>
    ''' Vrací odkazy na TecDoc nebo nějaký jiný katalog
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property SearchLinks() As SearchLinks

    ''' <summary>
    ''' Vrací odkazy na TecDoc nebo nějaký jiný katalog
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SearchLinksByType2(registeredUser As Boolean) As SearchLinks2

    ReadOnly Property StockList As RALMETECSetting.StockList

    Function FavoritesList(IDPartner As Integer, IDProvozovna As Integer, CarType As Integer) As RALMETEC.FavoritesList

    Sub FavoritesDelete(IDPartner As Integer, IDProvozovna As Integer, IDManu As Integer, CarType As Integer)

    Sub FavoritesAdd(IDPartner As Integer, IDProvozovna As Integer, ManuID As Integer, ManuName As String, CarType As Integer)

    Sub FavoritesReset(IDPartner As Integer, IDProvozovna As Integer, CarType As Integer)

    Function GetMarkSelection(ListOfIDs As List(Of Integer), IDPartner As Integer, shopID As Integer) As RALMETEC.BrandPreferenceConfiguration

    ''' <summary>
    ''' nodeID is a Long, wider than the Integer IDs used elsewhere. Narrowing it to Integer can
    ''' overflow.
    ''' </summary>
    Sub Favorites_TecDocMarkAdd(partnerID As Integer, nodeID As Long, brandID As Integer)

    ''' <summary>
    ''' nodeID is a Long, the same as in Favorites_TecDocMarkAdd.
    ''' </summary>
    Sub Favorites_TecDocMarkRemove(partnerID As Integer, nodeID As Long, brandID As Integer)

    ''' <summary>
    ''' Parameterless overload of TradingTerms(langID).
    ''' </summary>
    ReadOnly Property TradingTerms As String

    ReadOnly Property HasTradingTerms As Boolean

    ''' <summary>
    ''' Parameterless overload of DeliveryTerms(langID).
    ''' </summary>
    ReadOnly Property DeliveryTerms As String

    ReadOnly Property HasDeliveryTerms As Boolean

    ''' <summary>
    ''' Parameterless overload of ReclamationTerms(langID).
    ''' </summary>
    ReadOnly Property ReclamationTerms As String

    ReadOnly Property HasReclamationTerms As Boolean

    ''' <summary>
    ''' Parameterless overload of LoginTerms(IDLang).
    ''' </summary>
    ReadOnly Property LoginTerms As String

    ReadOnly Property PrintOrder(IDStredisko As Integer) As RALMETEC.OrderCreatingParams

    Function GAOrderHeader(OrderID As Integer) As RALMETEC.GAOrderHeader

    Function GAOrderItems(OrderID As Integer) As List(Of RALMETEC.GAOrderItem)

    Function GetEshopMode() As Integer

    ''' <summary>
    ''' Takes Object, so an argument of any type compiles. Only the implementation decides what
    ''' it accepts.
    ''' </summary>
    Function GetTecDocCodeForACI(IDSkupiny As Object) As String

    Function GetCarBodyExcludeTypes() As List(Of String)

    Function GetCarBodyExcludeItems() As List(Of RALMETEC.CarBodyExcludeItem)

    Function PromotionsList(ActiveOnly As Boolean) As ClassesWS.wsResponsePromotionsList

    Function PromotionDetail(PromotionID As Integer, url As String, AbsPath As String, RelPath As String) As ClassesWS.wsResponsePromotionDetail

    Function GetSettings(partnerID As Integer, settingsCode As String) As String

    ''' <summary>
    ''' Integer variant. The caller supplies the fallback as defVal.
    ''' </summary>
    Function GetSettingsInt(partnerID As Integer, settingsCode As String, defVal As Integer) As Integer

    ''' <summary>
    ''' Boolean variant. The caller supplies the fallback as defVal.
    ''' </summary>
    Function GetSettingsBool(partnerID As Integer, settingsCode As String, defVal As Boolean) As Boolean

    ''' <summary>
    ''' Nullable variant of GetSettingsBool. Both defVal and the result may be Nothing, so
    ''' callers must handle a third state besides True and False.
    ''' </summary>
    Function GetSettingsBoolN(partnerID As Integer, settingsCode As String, defVal As Boolean?) As Boolean?

    Sub SetSettings(partnerID As Integer, settingsCode As String, settingsValue As String)

    ''' <summary>
    ''' Takes Object, so an argument of any type compiles.
    ''' </summary>
    Function IsRaltavan(productID As Object) As Boolean

    ''' <summary>
    ''' Takes Object, so an argument of any type compiles, unlike most partner ID parameters in
    ''' this contract, which are Integer.
    ''' </summary>
    Function GetBonus(partnerID As Object) As Integer

    ''' <summary>
    ''' Takes Object for the partner ID, so an argument of any type compiles.
    ''' </summary>
    Function GetBonusContract(partnerID As Object) As RALMETEC.BonusContract

    ''' <summary>
    ''' Takes Object for the partner ID, so an argument of any type compiles.
    ''' </summary>
    Function GetActionProgress(partnerID As Object) As RALMETEC.ActionProgress

    Function GetMenuItems(menuCategory As Integer, lang As Integer, IdStredisko As Integer) As RALMETEC.MenuItemsList

    Function GetWebPage(pageID As Integer) As RALMETEC.WebPage

    Function GetWebPageXml(pageID As Integer, path As String) As String

    Function GetWebPages(pageCategoryID As Integer) As List(Of RALMETEC.WebPage)

    Function GetWebPagesByLang(lang As Ixleza.ElvaLia.Culture.Languages) As List(Of RALMETEC.WebPage)

    Function GetSeo(seo As String) As RALMETEC.SeoInfo

    Function ZpetneListy_List(IDPartner As Integer, IDProvozovna As Integer, dateFrom As Date?, dateTo As Date?, number As String) As RALMETEC.ZpetneListySeznam

    Function ZpetneListy_Reasons() As RALMETEC.Ciselnik

    ''' <summary>
    ''' The quantity is a Decimal here, while prices elsewhere in the returns methods are
    ''' Doubles.
    ''' </summary>
    Function ZpetneListy_Create(IDPartner As Integer, IDProvozovna As Integer, IDStredisko As Integer, Poznamka As String, IDDocumentItem As Integer, Qty As Decimal) As Integer

    ''' <summary>
    ''' Qty is a Decimal but cena is a Double, so amounts built from both mix the two numeric
    ''' types.
    ''' </summary>
    Function ZpetneListy_CreateItem(listID As Integer, IDDocumentItem As Integer, IDVydejka As Integer, Qty As Decimal, reason As Integer, Poznamka As String, volnyOdkup As Boolean, cena As Double, idSkupinaOdkup As Integer, overLimit As Boolean, blokovatOdkup As Boolean) As Integer

    Function ZpetneListy_GetRCPriceOdkup(IDSkupina As Integer) As Double

    Function PrehledProdeje(partnerID As Integer, skupinaID As Integer, zobrazitDodavatele As Boolean) As RALMETEC.PrehledProdeje.PrehledProdejeSeznam

    Function GetDeliveryTimes(idType As InterfaceDefinition.DeliveryTerms.Enums.DeliveryTimeTypes) As RALMETEC.DeliveryTimesList

    Function GetDeliveryTimes2Customer(partnerID As Integer, ShowHideTransport As Boolean) As RALMETEC.DeliveryTimes2CustomerList

    Function GetCatalogItemPrice(IDZakaznik As Integer, IDPrijemce As Integer, ProductIDs As Collection, UseEshopDiscount As Boolean, us As UserSettingClass, EshopPriceLevelBranch As Integer) As RALMETEC.CatalogItemPriceResult

    Function CreateInvoicePDF(idDoklad As Integer, idPrijemce As Integer, idStredisko As Integer, relFolder As String, absFolder As String, connParams As RALMETEC.ConnectionParams, reportBaseFolder As String, reportBaseLang As String, Optional Number As String = "") As String

    Function CreateDeliveryNotePDF(idDoklad As Integer, idPrijemce As Integer, idStredisko As Integer, relFolder As String, absFolder As String, connParams As RALMETEC.ConnectionParams) As String

    ''' <summary>
    ''' The quantity is a Double. Storing it in an Integer needs explicit rounding.
    ''' </summary>
    Function GetQuantityOnStock(idProdukt As Integer, idSklad As Integer) As Double

    ''' <summary>
    ''' The quantity is a Double. Storing it in an Integer needs explicit rounding.
    ''' </summary>
    Function GetQuantityOnOtherStocks(idProdukt As Integer, idSklad As Integer) As Double

    Sub BlockPartner(idPartner As Integer)

    Sub UnblockPartner(idPartner As Integer)

    Function GetActiveSpecItems(IDPartner As Integer) As SortedList(Of Integer, Marketing.CenoveAkce.Action)

    Function GetAvailableSpecItems(IDPartner As Integer, IDSklad As Integer) As SortedList(Of Integer, Marketing.CenoveAkce.Action)

    Function GetAvailableSpecItemsNotConfirmedCount(IDPartner As Integer, IDSklad As Integer) As Integer

    Function GetSelectedSpecItems2BasketContent(IDPartner As Integer, IDSklad As Integer, currDef As RALMETECCurrency.CurrencyInfo, currPay As RALMETECCurrency.CurrencyInfo, exRate As Double, stockSetting As StockViewSetting) As RALMETECBasket.BasketContent

    Sub SetActionSpecStatus(IDPartner As Integer, IDAkce As Integer, IDSpec As Integer, Eval As Marketing.Enums.SpecItemEvaluationTypes, IDOrder As Integer, Status As Marketing.Enums.SpecItemReservationStatus, DocasnyZazam As Boolean)

    Function GetAdvert(shopID As Integer, provozovnaID As Integer) As RALMETEC.Advert

    Sub CloseAdvert(advertID As Integer, provozovnaID As Integer)

    Function RegisterNewsletter(partnerID As Integer, email As String) As Enums.NewsletterRegistration

    Sub AddRating(idPartner As Integer, idSkupina As Integer, rating As Integer)

    Sub ComparisonAdd(idPartner As Integer, idSkupina As Integer)

    Sub ComparisonRemove(idPartner As Integer, idSkupina As Integer)

    Function SearchInCars(searchedstring As String) As List(Of RALMETEC.TdQuickSearchItem)

    Function SearchInCarsCount(searchedstring As String) As Integer

    Function GetPartnerCreditInfo(partnerId As Integer) As RALMETECInformation.PartnerCreditInfo

    ''' <summary>
    ''' Same purpose as GetPartnerCreditInfo, but the partner ID is passed as a String.
    ''' </summary>
    Function GetPartnerCreditInfo2(partnerId As String) As RALMETECInformation.PartnerCreditInfo

    Function GetElectroResult(loginName As String, password As String, code As String, searchByOE As Boolean) As RALMETEC.Electro3.ElectroCatalogResult

    Function GetElectroResultByID(login As String, pwd As String, idSkupina As Integer, idOem As Integer, idNazev As Integer, parentItem As RALMETEC.WebCatalogItem, logged As Boolean, gs As GlobalSettingClass, us As UserSettingClass) As RALMETEC.Electro3.ElectroCatalogResult

    Function GetElectroTailGroupItemsX(loginName As String, password As String, idSkupina As Integer, idOem As Integer, idNazev As Integer, parentItem As RALMETEC.WebCatalogItem, ss As StockViewSetting, logged As Boolean, gs As GlobalSettingClass, us As UserSettingClass) As RALMETEC.WebCatalogResult

    Function GetElectroReplacements(loginName As String, password As String, idSkupina As Integer, idProdukt As Integer) As RALMETEC.Electro3.ElectroCatalogResult

    Function GetElectroResultByCross(loginName As String, password As String, cross As List(Of RALMETEC.ElectroCrossItem)) As RALMETEC.Electro3.ElectroCatalogResult

    Function GetElectroBearingsSelection(loginName As String, password As String, code As String, brand As String) As RALMETEC.BearingItemSelection

    Function GetElectroBearings(loginName As String, password As String, code As String, brand As String, ss As StockViewSetting, us As UserSettingClass) As RALMETEC.Electro3.ElectroCatalogResult

    Function CheckDeliveryNoteExist(deliveryNoteNumber As String) As Boolean

    Function GetReturnableItems(idPartner As Integer) As List(Of RALMETECInformation.ReturnableItem)

    ''' <summary>
    ''' Despite the name, this returns the price object itself, not a Task. The call finishes
    ''' before it returns and cannot be awaited.
    ''' </summary>
    Function GetPriceAsync(IDSkupina As Integer, IDProdukt As Integer, US As UserSettingClass) As RALMETEC.CatalogItemPrice

    Function GetTd2AciConfiguration() As RALMETEC.Td2AciConfiguration

    Function IsOrderBlockedForCustomer(IDPartner As Integer, Product As String) As Boolean

    Function GetSASNumber(Product As String, byCode As Boolean) As String

    Function GetPartnerID(Login As String, Pw As String) As Integer

    Function ExportXmlFeed(ID As Integer) As String

    Function GetAdrBranchesList(ID As Integer) As List(Of RALMETECPartners.Provozovna)

    Function UserIsBlocked(ID As Integer) As Boolean

    Function GetParentCurrency(IDParent As Integer) As RALMETECCurrency.ParentCurrency

    ''' <summary>
    ''' Returns a Double.
    ''' </summary>
    Function GetKaucja(IDProdukt As Integer) As Double

    Function GetBranchDetails(IDProvozovna As Integer) As RALMETEC.BranchDetail

    Function GetParentDeliveryAddress(IDProvozovna As Integer) As DeliveryAddress

    Function GetProviderTranslateCenterName(IDProvozovna As Integer, IDStredisko As Integer, IDLang As Integer) As ProviderAdressNameTranslation

    Function InfoMessageAboutPriceInGridAndDetail(IDLang As Integer) As String

    Function LaximoResultToWebCatalogResult(Result As RALMETECLaximo.LaximoResult, StockSetting As StockViewSetting, ViewTecDocOtherNo As Boolean, TecDocResultTime As Long, logged As Boolean, US As UserSettingClass, gs As GlobalSettingClass, itemType As RALMETEC.WebCatalogItem.WebCatalogItemSourceType, aciPartner As Integer, lang As Ixleza.ElvaLia.Culture.Languages) As RALMETEC.WebCatalogResult

    Function GetUncheckedDeliveryNotesCount(IDPartner As Integer, fromDate As Date) As Integer

    Sub SetDeliveryNoteConfirmation(DeliveryNoteID As Integer, State As Integer, Note As String)

    Function SearchInSystemByPrefixAndIndex(prefix As String, index As String) As String

    Function SearchInSystemToWebCatalogResultWithPrefixAndindex(Kod As String, Rezim As Enums.SearchModeTextPosition, Location As Enums.CatalogSearchLocation, PrefixB As Boolean, PrefixS As String, StockSetting As StockViewSetting, US As UserSettingClass, lang As Ixleza.ElvaLia.Culture.Languages, edi As Boolean, ignoreOnShopCond As Boolean) As RALMETEC.WebCatalogResult

    Function GetParentCentralID(IDPartner As Integer) As Integer

    Function GetLogo(lang As Ixleza.ElvaLia.Culture.Languages) As String

    Function ChangePassword(login As String, passOld As String, passNew As String) As Integer

    Function UserExists(login As String, pwd As String) As Boolean

    Function DeleteItemsNotOnStock(IDZak As Integer, IDSklad As Integer, bsk As RALMETECBasket.BasketContent) As RALMETECBasket.BasketContent

    Function GetLaximoAliases() As List(Of RALMETECLaximo.LaximoAlias)

    ''' <summary>
    ''' Returns an Integer count, while the other stock quantity methods return Doubles.
    ''' </summary>
    Function PocetproduktyNaSloucenemSklade(IDSklad As Integer, IDSkupina As Integer) As Integer

    ''' <summary>
    ''' Takes the invoice ID as a Long and returns nothing. UpdateInvoiceConfirmedStatus2 takes
    ''' it as a String plus an IP and returns a String.
    ''' </summary>
    Sub UpdateInvoiceConfirmedStatus(IDInvoice As Long, Status As Boolean)

    ''' <summary>
    ''' The invoice ID is a String here, unlike the Long of UpdateInvoiceConfirmedStatus and
    ''' ConfirmInvoiceStatus.
    ''' </summary>
    Function UpdateInvoiceConfirmedStatus2(IDInvoice As String, Status As Boolean, IP As String) As String

    ''' <summary>
    ''' Takes the invoice ID as a Long, like UpdateInvoiceConfirmedStatus.
    ''' </summary>
    Function ConfirmInvoiceStatus(InvoiceID As Long) As Boolean

    Function GetSelbenixOverduePaymentMessage(Login As String) As String

    Function Skladem(kod As String) As Boolean

    Function GetZmenaHesla(id As Integer) As Boolean

    Function GetDopravyZasilkovny() As List(Of RALMETECPartners.Doprava)

    Function GetEmailBasedOnLanguage(langID As Integer) As String

    ''' <summary>
    ''' Returns an array of Strings. The position of each value is set by the implementation,
    ''' not by this signature.
    ''' </summary>
    Function GetSelbenixBranchDetails(partnerID As Integer) As String()

    Function GetCustomDeliveryAddresses(partnerID As Integer) As Collection

    Function GetcustomDeliveryAddress(addressID As Integer) As DeliveryAddress

    ''' <summary>
    ''' Both settings objects are passed ByRef, so an implementation can replace the caller's
    ''' variables with other instances, not only change their contents.
    ''' </summary>
    Sub CreateCSVFeed(ByRef GS As GlobalSettingClass, ByRef UserSetting As UserSettingClass, path As String)

    Function OverLimitText(langID As Integer) As String

    ''' <summary>
    ''' Looks a user up by the cpuID that the login methods accept as an optional argument,
    ''' which defaults to an empty string there.
    ''' </summary>
    Function GetUserByCPUID(cpuID As String) As RALMETECPartners.UserLogin

    Function RemoveNotOrderedItemsFromBasket(BasketItems As RALMETECBasket.BasketContent, IDPartner As Integer, IDProvozovna As Integer, IDSklad As Integer) As RALMETECBasket.BasketContent

    Function changeNameOfTecDocSortimentGroups(groups As RALMETEC.TecDocSortimentGroupsGroupedResult, langID As Integer) As RALMETEC.TecDocSortimentGroupsGroupedResult

    Function GetSuggestedItems(IDProduct As Integer, US As UserSettingClass, StockSettings As GlobalSettingClass, LangID As Integer) As RALMETEC.WebCatalogResult

    Function HasSuggestedItems(IDProduct As Integer) As Boolean

    ''' <summary>
    ''' Returns an array of Doubles. Its length and the meaning of each slot are set by the
    ''' implementation, not by this signature.
    ''' </summary>
    Function GetInvoicePriceSums(IDPartner As Integer, IDProvozovna As Integer, DateFrom As Date, DateTo As Date, Doklad As String, KodZbozi As String, overdueOnly As Boolean, LockedOnly As Boolean, IDlang As Ixleza.ElvaLia.Culture.Languages, Optional DocumentType As Enums.DocumentTypes = Enums.DocumentTypes._NA) As Double()

    Function GetWwwAdr(IDlang As Ixleza.ElvaLia.Culture.Languages) As String

    Function GetRuleOfLaximoBycustomer(IDProvozovna As Integer) As Boolean

    Sub SetSentInOrder(state As Boolean, orderID As Integer)

    Sub ImportInfoOdberatel(orderID As Integer, odberatelID As Integer)

    Function GetBrands() As List(Of RALMETEC.Brand)

    Function AddSubuserBrandMargin(partnerID As Integer, margin As Integer, brandName As String) As Boolean

    Function SetSubuserBrandMargin(partnerID As Integer, brandName As String, margin As Integer) As Boolean

    Function DeleteSubuserBrandMargin(partnerID As Integer, brandName As String) As Boolean

    Function GetBrandMargins(partnerID As Integer) As List(Of RALMETEC.Brand)

    Function GetEshopSetting(EshopID As Int32, language As Int32, key As String) As String

    ''' <summary>
    ''' The members carry implicit values 0, 1 and 2. Adding a member anywhere but at the end
    ''' shifts the values of those after it.
    ''' </summary>
    Enum GlobalSettingsColumns
        Value
        ValueN
        XMLConfiguration
    End Enum

    ''' <summary>
    ''' Generic read of a global setting by a 64-bit key. The caller supplies the fallback as a
    ''' T and chooses with valueColumn which of the three columns is read.
    ''' </summary>
    Function GetGlobalSetting(Of T)(key As Int64, defaultValue As T, valueColumn As GlobalSettingsColumns, Optional name As String = "") As T

    ''' <summary>
    ''' Takes the same key, default, column and optional name as GetGlobalSetting, so both calls
    ''' can be written with identical arguments for one setting.
    ''' </summary>
    Sub CreateGlobalSetting(Of T)(key As Int64, defaultValue As T, valueColumn As GlobalSettingsColumns, Optional name As String = "")

    Function GetOnMainStock(skupinaID As Integer, mainStockID As Int32) As Int32

    ''' <summary>
    ''' Adds a quantity argument to the two-argument overload above. A Double quantity selects
    ''' this one.
    ''' </summary>
    Function GetOnMainStock(skupinaID As Integer, mainStockID As Int32, quantity As Double) As Int32

    Function GetAvailabilityFromSuppliers(skupinaID As Integer) As Int32

    ''' <summary>
    ''' Takes a whole LogInResponse rather than bare IDs, so the partner, branch, parent and
    ''' roles all travel with the request.
    ''' </summary>
    Function GetBasicInformationAboutProducts(partner As LogInResponse, products As List(Of ClassesWS.wsProductInfoRequest)) As List(Of ClassesWS.wsProductInfoRespons)

    Function GetPhoneByBranch(partnerId As Int32) As String

    ''' <summary>
    ''' The current time is passed in rather than read inside, so the result depends on the
    ''' clock the caller uses.
    ''' </summary>
    Function GetHeaderDeliveryTime(partnerId As Int32, timeNow As Date) As ApplDeliveryTime

    ''' <summary>
    ''' Takes the current time from the caller, like GetHeaderDeliveryTime.
    ''' </summary>
    Function GetDeliveryTimeOnProduct(type As Enums.DeliveryTimeAppl, partnerId As Int32, lang As Ixleza.ElvaLia.Culture.Languages, timeNow As Date) As String

    Function GetProductIdsByMotorbikeTree(idTreeBranch As Int32, idMotorbikeFile As Int32) As List(Of Int32)

    ''' <summary>
    ''' Převod motobike výsledku na web katalog
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function MotorbikeResultToWebCatalogResult(ids As List(Of Int32), StockSetting As StockViewSetting, ViewTecDocOtherNo As Boolean, TecDocResultTime As Long, logged As Boolean, US As UserSettingClass, gs As GlobalSettingClass, itemType As WebCatalogItem.WebCatalogItemSourceType, aciPartner As Integer, lang As Ixleza.ElvaLia.Culture.Languages) As WebCatalogResult

    ''' <summary>
    ''' Vrací obsah PDF dodacího listu
    ''' </summary>
    ''' <param name="idDeliveryNote"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetDeliveryNotePDF(ByVal idPartner As Int32, ByVal idDeliveryNote As Int32) As Byte()

    Function UniPartsOnlyOnStock(id As Int32) As Boolean

    Function GetMjPriceByDocumentId(ByVal IDPolozkaDoklad As Int32) As Double

    Function GetTransportByID(IdTransport As Integer) As Doprava

    Function GetWorkshops() As List(Of Workshop)

    Function IsPersonalCollection(idTransport As Integer) As Boolean

    Function GetReclamationPackPDF(ByVal idReclamation As String, ByVal absFolder As String, lang As Ixleza.ElvaLia.Culture.Languages) As PdfResult

    Function GetReclamationReturnProductPDF() As PdfResult

    ''' <summary>
    ''' Tlačítko výrazně vytisknout formulář potvrzení reklamace
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetReclamationConfirmationPDF() As PdfResult

    Function PayInvoicesOnline(idUser As Int32, invoices As ICollection(Of String)) As String

    ''' <summary>
    ''' Adds an email argument to the two-argument overload above.
    ''' </summary>
    Function PayInvoicesOnline(idUser As Int32, invoices As ICollection(Of String), email As String) As String

    Function GetUserById(userId As Int32) As AppUser

    Function GetInformationAboutPayment(userId As Int32, invoiceNumber As String) As InformationAboutPaymentCollection

    ''' <summary>
    ''' Marked Serializable, so every field except _parentCompany travels with a serialized
    ''' copy, including the Roles list.
    ''' </summary>
    <Serializable()>
    Class LogInResponse

        ''' <summary>
        ''' Every constructor overwrites the response and both partner IDs, so these initial
        ''' values only matter for fields a given constructor leaves alone: admin name, admin
        ''' signature and EnableRegistration.
        ''' </summary>
        Private iReponse As LoginResponse = LoginResponse._NA
        Private iIDPartner As Integer = -1
        Private iIDPartnerProvozovna As Integer = -1
        Private _IDParent As Integer = -1
        Private _EnableRegistration As Boolean = False
        Private iAdminName As String = ""
        Private iAdminSignature As String = ""
        ''' <summary>
        ''' Formatter-based serialization skips this field, and its initializer does not run
        ''' when the object is rebuilt. A deserialized copy therefore returns Nothing from
        ''' GetParentCompany, not String.Empty, so callers should test for both.
        ''' </summary>
        <NonSerialized()>
        Private _parentCompany As String = String.Empty

        ''' <summary>
        ''' Leaves AdminName and AdminSigniture as empty strings and EnableRegistration as
        ''' False.
        ''' </summary>
        Public Sub New(Rsp As LoginResponse, IDPartner As Integer, IDPartnerProvozovna As Integer, idParent As Integer)
            iReponse = Rsp
            iIDPartner = IDPartner
            iIDPartnerProvozovna = IDPartnerProvozovna
            ' IIf returns Object, which is why the result goes through CInt. In this
            ' constructor any idParent of zero or below is stored as -1. An idParent of 0
            ' gives IDParent -1, and 57 stays 57.
            _IDParent = CInt(IIf(idParent <= 0, -1, idParent))
            ' Each constructor starts Roles as a new empty list, so a freshly built object can
            ' have roles added without a Nothing check.
            Roles = New List(Of String)
        End Sub

        ''' <summary>
        ''' Leaves AdminName and AdminSigniture as empty strings.
        ''' </summary>
        Public Sub New(Rsp As LoginResponse, IDPartner As Integer, IDPartnerProvozovna As Integer, idParent As Integer, EnableRegistration As Boolean)
            iReponse = Rsp
            iIDPartner = IDPartner
            iIDPartnerProvozovna = IDPartnerProvozovna
            ' As in the first constructor, zero and negative parents both collapse to -1, so
            ' an idParent of 0 is read back as -1.
            _IDParent = CInt(IIf(idParent <= 0, -1, idParent))
            _EnableRegistration = EnableRegistration
            Roles = New List(Of String)
        End Sub

        ''' <summary>
        ''' Leaves AdminSigniture as an empty string.
        ''' </summary>
        Public Sub New(Rsp As LoginResponse, IDPartner As Integer, IDPartnerProvozovna As Integer, idParent As Integer, EnableRegistration As Boolean, AdminName As String)
            iReponse = Rsp
            iIDPartner = IDPartner
            iIDPartnerProvozovna = IDPartnerProvozovna
            iAdminName = AdminName
            ' Here zero and negative values are mapped to -1, so an idParent of 0 is read back as -1.
            ' For example, -3 gives -1 and 0 gives -1. Code that tests IDParent = -1 will
            ' therefore answer the same for a parent of 0, whichever constructor
            ' built the object.
            _IDParent = CInt(IIf(idParent <= 0, -1, idParent))
            _EnableRegistration = EnableRegistration
            Roles = New List(Of String)
        End Sub

        Public Sub New(Rsp As LoginResponse, IDPartner As Integer, IDPartnerProvozovna As Integer, idParent As Integer, EnableRegistration As Boolean, AdminName As String, AdminSigniture As String)
            iReponse = Rsp
            iIDPartner = IDPartner
            iIDPartnerProvozovna = IDPartnerProvozovna
            iAdminName = AdminName
            iAdminSignature = AdminSigniture
            ' Same rule as the other constructors: zero and negative values become -1, so
            ' a parent of 0 is stored as -1.
            _IDParent = CInt(IIf(idParent <= 0, -1, idParent))
            _EnableRegistration = EnableRegistration
            Roles = New List(Of String)
        End Sub

        Public ReadOnly Property Response As LoginResponse
            Get
                Return iReponse
            End Get
        End Property

        Public ReadOnly Property IDPartner As Integer
            Get
                Return iIDPartner
            End Get
        End Property

        Public ReadOnly Property AdminName As String
            Get
                Return iAdminName
            End Get
        End Property

        Public ReadOnly Property IDPartnerProvozovna As Integer
            Get
                Return iIDPartnerProvozovna
            End Get
        End Property

        Public ReadOnly Property AdminSigniture As String
            Get
                Return iAdminSignature
            End Get
        End Property

        Public ReadOnly Property IDParent As Integer
            Get
                Return _IDParent
            End Get
        End Property

        Public ReadOnly Property EnableRegistration As Boolean
            Get
                Return _EnableRegistration
            End Get
        End Property

        Public ReadOnly Property JeCentrala As Boolean
            Get
                ' True when there is no branch (-1) or when the branch ID equals the partner
                ' ID. With partner 120, branch -1 or 120 gives True and branch 121 gives
                ' False. Or evaluates both comparisons, which is harmless because neither has
                ' side effects.
                Return IDPartnerProvozovna = -1 Or IDPartner = IDPartnerProvozovna
            End Get
        End Property

        ''' <summary>
        ''' None of the constructors sets IDService or IDServiceUser. They stay -1 unless a
        ''' caller assigns them after construction.
        ''' </summary>
        Public Property IDService As Integer = -1

        Public Property IDServiceUser As Integer = -1

        ''' <summary>
        ''' The setter lets callers replace the list, including with Nothing. Code that reads
        ''' Roles after outside assignment cannot rely on the empty list the constructors
        ''' create.
        ''' </summary>
        Public Property Roles As List(Of String)

        ''' <summary>
        ''' Stored only in the NonSerialized field, so the value is lost when the object is
        ''' serialized and rebuilt.
        ''' </summary>
        Public Sub SetParentCompany(value As String)
            _parentCompany = value
        End Sub

        ''' <summary>
        ''' On a deserialized copy this returns Nothing unless SetParentCompany has been called
        ''' again since.
        ''' </summary>
        Public Function GetParentCompany() As String
            Return _parentCompany
        End Function

        ''' <summary>
        ''' There is no member with value 0, so an Integer default of 0 converted to this enum
        ''' matches no name. The unset state is _NA (-1), which is also the field's initial
        ''' value. The values are explicit, so reordering the members does not change them.
        ''' </summary>
        Public Enum LoginResponse As Integer
            _NA = -1
            OK = 1
            USER_NOTEXISTS = 2
            USER_ARCHIVED = 3
            USER_BLOCKED = 4
            ERR = 9
        End Enum

    End Class

    ''' <summary>
    ''' All state is set in the constructor and exposed read-only, so an instance cannot change
    ''' after it is built. Both flags default to False.
    ''' </summary>
    <Serializable()>
    Class WsExportRightsResponse

        Private _exportInvoices As Boolean = False
        Private _exportDeliveryNotes As Boolean = False

        ''' <summary>
        ''' The only constructor, so both export flags must be supplied together.
        ''' </summary>
        Public Sub New(exportInvoices As Boolean, exportDeliveryNotes As Boolean)
            _exportInvoices = exportInvoices
            _exportDeliveryNotes = exportDeliveryNotes
        End Sub

        Public ReadOnly Property ExportInvoices As Boolean
            Get
                Return _exportInvoices
            End Get
        End Property

        Public ReadOnly Property ExportDeliveryNotes As Boolean
            Get
                Return _exportDeliveryNotes
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Has a single read-only flag set at construction. An instance cannot change after it is
    ''' built.
    ''' </summary>
    <Serializable()>
    Class WsImportRightsResponse

        Private _importOrders As Boolean = False

        ''' <summary>
        ''' The only constructor, so the import flag is always supplied explicitly.
        ''' </summary>
        Public Sub New(importOrders As Boolean)
            _importOrders = importOrders
        End Sub

        Public ReadOnly Property ImportOrders As Boolean
            Get
                Return _importOrders
            End Get
        End Property

    End Class

    ''' <summary>
    ''' AccountNotActivatedYet has the value 0, so an uninitialised variable of this type reads
    ''' as "not activated yet", not as "does not exist".
    ''' </summary>
    Enum AccountActivationStatus As Integer
        AccountDoesNotExist = -1
        AccountNotActivatedYet = 0
        AccountAlreadyActivated = 1
    End Enum

End Interface
