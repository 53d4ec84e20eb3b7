' Holds the shop's global configuration in one serializable object. It consists of a long list of
' private fields with defaults, exposed either through properties or through paired Get/Set
' methods, plus a nested LanguagesSetting class for per-language switches. Most members only store
' and return a value. The few with logic parse XML text into nodes and query them by attribute,
' build the basket import type list from a semicolon list or from defaults, coerce out-of-range
' input, and keep a clock offset. Fields marked NonSerialized are skipped by binary serialization,
' so after deserialization they hold their type's default rather than the shown initializer.
' Reading an XML-backed setting before its setter has run yields Nothing.
Imports Ixleza.ERP

#Region "Global Settings"

<Serializable>
Public Class GlobalSettingClass


#Region "private vars"

    ''' <summary>
    ''' Starts as _NA and, within this class, changes only through the LoadingReponse setter, so it
    ''' stays _NA until whatever loads the settings records an outcome there.
    ''' </summary>
    Private iLoadingReponse As GlobalSettingLoadResponse = GlobalSettingLoadResponse._NA
    ''' <summary>
    ''' Free-text companion to the load outcome; it stays empty until LoadingReponseText is
    ''' assigned.
    ''' </summary>
    Private iLoadingReponseText As String = ""
    ''' <summary>
    ''' GLOBAL_EshopName returns this trimmed, so stored surrounding spaces never reach callers;
    ''' storing Nothing here would make that getter throw NullReferenceException, because Trim is
    ''' called on the stored value.
    ''' </summary>
    Private iGLOBAL_EshopName As String = ""
    ''' <summary>
    ''' Both IDs start at -1 and keep it until their GLOBAL_ properties are assigned; no setter
    ''' rejects negative or otherwise unexpected numbers.
    ''' </summary>
    Private iGlobal_IDProvozovna As Integer = -1
    Private iGlobal_IDStredisko As Integer = -1
    ''' <summary>
    ''' The five view flags all start False and pass through their GLOBAL_View properties unchanged,
    ''' with no dependency between them.
    ''' </summary>
    Private iGlobal_ViewDiscount As Boolean = False
    Private iGlobal_ViewInvoices As Boolean = False
    Private iGlobal_ViewMechanicItemDetails As Boolean = False
    Private iGlobal_ViewOrders As Boolean = False
    Private iGlobal_ViewSellInfo As Boolean = False
    Private iGLOBAL_AdresaSidla As Adresa
    Private iGLOBAL_AdresaProvozovny As Adresa
    ''' <summary>
    ''' Reached only through getUseDeliveryTimes and setUseDeliveryTimes; it defaults to True and,
    ''' lacking NonSerialized, keeps its value across binary serialization.
    ''' </summary>
    Private UseDeliveryTimes As Boolean = True
    ''' <summary>
    ''' Backing field of AdresaSidla. It is created up front, so the property returns a usable
    ''' object until a caller assigns Nothing.
    ''' </summary>
    Private iAdresaSidla As New Adresa
    ''' <summary>
    ''' Backing field of StockView, constructed eagerly with the argument False so the property is
    ''' never Nothing by default.
    ''' </summary>
    Private iStockView As New StockViewSetting(False)

    ''' <summary>
    ''' These auto-properties have compiler-generated backing fields that are serialized with the
    ''' class, so their initial values apply only to freshly constructed objects, not to
    ''' deserialized ones.
    ''' </summary>
    Public Property StockControlType As Ecommerce.StockControlTypes = Ecommerce.StockControlTypes.StocksControl
    Public Property StockViewType As Ecommerce.StockViewTypes = Ecommerce.StockViewTypes.DontShowStockBalance

    ''' <summary>
    ''' Keyed by Integer and sorted, so enumeration runs in ascending key order whatever the
    ''' insertion order; Add with an existing key throws, while assigning through the indexer
    ''' replaces the entry.
    ''' </summary>
    Public Property CenterOperatingTimes As New SortedDictionary(Of Integer, InterfaceDefinition.OperatingTime)
    '****************************************TecDoc
    Private iUseTecDoc As Boolean = False
    ''' <summary>
    ''' The integer -1 is converted to the text "-1" on assignment, so TecDocProvider returns "-1",
    ''' not an empty string, until it is set.
    ''' </summary>
    Private iTecDocProvider As String = -1
    ''' <summary>
    ''' Language, country and country group start empty and are trimmed on read by their properties;
    ''' each setter stores its input unchanged.
    ''' </summary>
    Private iTecDocLang As String = ""
    Private iTecDocCountry As String = ""
    Private iTecDocCountryGroup As String = ""

    '**************************************SMTP SERVER
    Private iSMTPServer As String = ""
    ''' <summary>
    ''' Port 0 until configured; nothing here checks its range or its agreement with SMTPUseSSL.
    ''' </summary>
    Private iSMTPServerPort As Integer = 0
    Private iSMTPServerLogin As String = ""
    ''' <summary>
    ''' Stored as given but returned trimmed by SMTPServerPass, so a password that really begins or
    ''' ends with spaces loses them on read.
    ''' </summary>
    Private iSMTPServerPass As String = ""
    Private iSMTPUseSSL As Boolean = False
    Private iSMTPServerMailFrom As String = ""

    ''' <summary>
    ''' Login page defaults: registration button shown, lost-password and free-login buttons hidden.
    ''' </summary>
    Private iLoginPageShowRegistrationButton As Boolean = True
    Private iLoginPageShowLostPwdButton As Boolean = False
    Private iLoginPageShowFreeLoginButton As Boolean = False
    ''' <summary>
    ''' Default choice after login; any WebKatalogShowAfterLogin member can replace it through
    ''' PageAfterLogin without validation.
    ''' </summary>
    Private iPageAfterLogin As WebKatalogShowAfterLogin = WebKatalogShowAfterLogin.WelcomePage
    ''' <summary>
    ''' Created eagerly so the DenniSleva property can be used without a prior assignment.
    ''' </summary>
    Private iDenniSleva As RALMETECSetting.DenniSleva = New RALMETECSetting.DenniSleva

    ''' <summary>
    ''' The three search-limit settings are only stored here; no code in this class counts or blocks
    ''' requests. The per-day figure defaults to 30 and accepts any Integer, including zero or
    ''' negatives.
    ''' </summary>
    Private iSearchRequestLimited As Boolean = False
    Private iSearchRequestLimitPermanentBlock As Boolean = False
    Private iSearchRequestLimitPerDay As Integer = 30

    'config:InfoSection
    Private iInfoSection_BonusSystem As Boolean = False
    Private iInfoSection_Orders_AllowExport_XML As Boolean = False
    Private iInfoSection_Orders_AllowExport_PDF As Boolean = False
    Private iInfoSection_Invoices_AllowExport_XML As Boolean = False
    Private iInfoSection_Invoices_AllowExport_PDF As Boolean = False
    Private iInfoSection_Invoices_AllowExport_APM As Boolean = False
    ''' <summary>
    ''' ImagesPath returns this trimmed; Nothing stored here would make that getter throw.
    ''' </summary>
    Private iImagesPath As String = ""
    ''' <summary>
    ''' ProviderEmailSend and ProviderEmail are independent: setting the address does not switch
    ''' sending on, and ProviderEmail is returned trimmed.
    ''' </summary>
    Private iProviderEmailSend As Boolean = False
    Private iProviderEmail As String = ""
    'in owner language
    Private iProviderErrorEmail As String = ""
    ''' <summary>
    ''' Default localisation. The default language argument is passed as the number 0, the default
    ''' TecDoc language is cs, and users may not change it. Only CZ is enabled, mapped to cs, and
    ''' every other constructor language is disabled with its own code, except SK, which is mapped
    ''' to cs. Languages declared after LT in LanguagesSetting are not constructor parameters and
    ''' keep their own defaults.
    ''' </summary>
    Private iLocalizationSetting As LanguagesSetting = New LanguagesSetting(0, Enums.TecDocLanguages.cs, False, True, Enums.TecDocLanguages.cs, False, Enums.TecDocLanguages.pl, False, Enums.TecDocLanguages.en, False, Enums.TecDocLanguages.de, False, Enums.TecDocLanguages.cs, False, Enums.TecDocLanguages.nl, False, Enums.TecDocLanguages.hu, False, Enums.TecDocLanguages.ru, False, Enums.TecDocLanguages.et, False, Enums.TecDocLanguages.lv, False, Enums.TecDocLanguages.lt)
    ''' <summary>
    ''' Has no initializer, so it starts False like any Boolean field.
    ''' </summary>
    Private iAllowStockChangeBeforeOrder As Boolean
    ''' <summary>
    ''' -1 until a transport is configured; the setter stores any Integer, so no check enforces that
    ''' the ID exists.
    ''' </summary>
    Private iDefaultTransportID As Integer = -1

    ''' <summary>
    ''' Defaults applied before any explicit choice: the all-manufacturer view is off, number search
    ''' mode is ALL, and text matching is StartsWith.
    ''' </summary>
    Private iDefaultViewAllManu As Boolean = False
    Private iDefaultSearchType As Ecommerce.SearchModeNumbers = Ecommerce.SearchModeNumbers.ALL
    Private iDefaultSearchTextPosition As Enums.SearchModeTextPosition = Enums.SearchModeTextPosition.StartsWith
    ''' <summary>
    ''' Returned exactly as stored by CustomTextOnOrder, with no trimming or formatting.
    ''' </summary>
    Private iCustomTextOnOrder As String = ""

    ''' <summary>
    ''' Holds one of the four values accepted by the ShowStockToNotLoggedUsers setter; this
    ''' initializer is among them.
    ''' </summary>
    Private iShowStockToNotLoggedUsers As Ecommerce.StockViewTypes = Ecommerce.StockViewTypes.DontShowStockBalance
    Private iAllowBuyToNotLoggedUsers As Boolean = True
    ''' <summary>
    ''' Plain text default "CZ", returned untrimmed by TecDocDefaultLanguages.
    ''' </summary>
    Private iTecDocDefaultLanguages As String = "CZ"
    Private iExpandMarks As Boolean = False
    Private iShowOrderPwd As Boolean = True
    ''' <summary>
    ''' Typed Object but initialised with a Boolean. OrderConfirmTradingTerms converts it back to
    ''' Boolean on every read, and getEnforceOrderConfirmTradingTerms does the same for the next
    ''' field.
    ''' </summary>
    Private _OrderConfirmTradingTerms As Object = False
    Private _EnforceOrderConfirmTradingTerms As Object = False
    ''' <summary>
    ''' XmlNode is not serializable, so excluding it lets the class be binary-serialized. The parsed
    ''' node is therefore lost on deserialization and only setXmlFeedProperties assigns it again.
    ''' </summary>
    <NonSerialized>
    Private _XmlFeedProperties As Xml.XmlNode

    ''' <summary>
    ''' Serialized, unlike most flags below, and changed only through its get/set pair; it defaults
    ''' to False.
    ''' </summary>
    Private _UseToleranceDaysLimitWhenInDebt As Boolean = False

    ''' <summary>
    ''' Object-typed like its neighbours; it starts as True and is read back as Boolean by
    ''' OrderDeliveryAddressEnabled.
    ''' </summary>
    Private _OrderDeliveryAddressEnabled As Object = True

    ''' <summary>
    ''' Defaults to True and is converted to Boolean by OrderNotAvailableItems on each read.
    ''' </summary>
    Private _OrderNotAvailableItems As Object = True

    ''' <summary>
    ''' Boolean held in an Object, converted on read by ApsiViceDodavatelu.
    ''' </summary>
    Private _ApsiViceDodavatelu As Object = False

    ''' <summary>
    ''' Holds an Integer inside an Object; ApsiViceDodavateluPartner converts it to Integer on read,
    ''' starting from -1.
    ''' </summary>
    Private _ApsiViceDodavateluPartner As Object = -1

    ''' <summary>
    ''' Seven catalogue description texts, each empty by default and exposed through a
    ''' CatalogDescription property that neither trims nor validates.
    ''' </summary>
    Private _CatalogDescriptionTecDoc As String = String.Empty
    Private _CatalogDescriptionAci As String = String.Empty
    Private _CatalogDescriptionElectro As String = String.Empty
    Private _CatalogDescriptionCarBody As String = String.Empty
    Private _CatalogDescriptionDirect As String = String.Empty
    Private _CatalogDescriptionUni As String = String.Empty
    Private _CatalogDescriptionService As String = String.Empty
    ''' <summary>
    ''' Hides the order note when set; reached through getHideOrderNote and setHideOrderNote.
    ''' </summary>
    Private _HideOrderNote As Boolean = False
    ''' <summary>
    ''' The three OrderShow...InSetting flags default to True and are reached only through the
    ''' getVisible/setVisible methods, separately from the Order_Show auto-properties declared
    ''' further down.
    ''' </summary>
    Private _OrderShowStockInSetting As Boolean = True
    Private _OrderShowDeliverInSetting As Boolean = True
    Private _OrderShowNotOnStockInSetting As Boolean = True
    ''' <summary>
    ''' Changed through getDisableDeliveryNoteAsPayment and setDisableDeliveryNoteAsPayment; it is
    ''' serialized, so its value survives a round trip.
    ''' </summary>
    Private _DisableDeliveryNoteAsPayment As Boolean = False
    ''' <summary>
    ''' Serialized, unlike the conversion script and key that follow, so only this script survives
    ''' binary serialization.
    ''' </summary>
    Private _GoogleRemarketingScript As String = String.Empty

    ''' <summary>
    ''' From here on most fields carry NonSerialized. After binary deserialization their
    ''' initializers do not run, so each comes back as its type default (False, 0 or Nothing), which
    ''' differs from the shown value wherever the initializer is True or non-zero.
    ''' </summary>
    <NonSerialized>
    Private _GoogleConversionScript As String = String.Empty

    <NonSerialized>
    Private _HeurekaConversionKey As String = String.Empty

    <NonSerialized>
    Private _CustomLaximoProductMessage As String = String.Empty

    ''' <summary>
    ''' Serialized flag changed through getHideFavouriteStarButton and setHideFavouriteStarButton.
    ''' </summary>
    Private _HideFavouriteStarButton As Boolean = False

    ''' <summary>
    ''' Kept as plain text and returned unchanged by getFacebookPixelScript; no escaping is applied
    ''' here.
    ''' </summary>
    Private _FacebookPixelScript As String = String.Empty
    Private _isCountryRequired As Boolean = False

    ''' <summary>
    ''' Serialized flag read by getIsBasketSumWithVAT; default False.
    ''' </summary>
    Private _isBasketSumWithVAT As Boolean = False

    Private _IsDeliveryNotesInvoiceStatusRequired As Boolean = False

    Private _HideWithVATOnOrderPDF As Boolean = False

    ''' <summary>
    ''' The product detail tab defaults to Description and is serialized. The grid counterpart below
    ''' is NonSerialized and starts at -1, a number that need not match any member of the enum.
    ''' </summary>
    Private _DefaultSelectedTabProductDetail As Enums.DetailMainSelectedTabID = Enums.DetailMainSelectedTabID.Description

    <NonSerialized>
    Private _DefaultSelectedTabProductGrid As Enums.DetailMainSelectedTabID = -1

    ''' <summary>
    ''' Defaults to False, which is also what deserialization produces, so this flag keeps its
    ''' default across a round trip.
    ''' </summary>
    <NonSerialized>
    Private HideRegisterConfirmLinkInEmail As Boolean = False

    <NonSerialized>
    Private SuggestedItemBeforeAddingToCart As Boolean = False

    <NonSerialized>
    Private LockedInvoicesOnly As Boolean = False

    <NonSerialized>
    Private ParseDeliveryInfoInNote As Boolean = False

    ''' <summary>
    ''' Root element parsed by setCustomAfterRegistrationEmail. Like the feed properties, it is
    ''' excluded because XmlNode cannot be serialized.
    ''' </summary>
    <NonSerialized>
    Private CustomAfterRegistrationEmail As Xml.XmlNode = Nothing

    <NonSerialized>
    Private AllowSubUserManagement As Boolean = False

    <NonSerialized>
    Private AllowSubUserMarginManagement As Boolean = False

    ''' <summary>
    ''' Free text returned untouched by GetInfolistInvoicesHiddenCollumns; nothing in this class
    ''' splits or parses it.
    ''' </summary>
    <NonSerialized>
    Private InfolistInvoicesHiddenCollumns As String = ""

    <NonSerialized>
    Private HighlightOverdueInvoices As Boolean = False

    ''' <summary>
    ''' Defaults to Rights.None; after deserialization it holds the enum's zero value instead, which
    ''' need not be None.
    ''' </summary>
    <NonSerialized>
    Private ReturnItemsRightsGlobal As RALMETEC.ZpetneListy.Enums.Rights = RALMETEC.ZpetneListy.Enums.Rights.None

    <NonSerialized>
    Private ShowCustomLinks As Boolean = False

    <NonSerialized>
    Private ViewReplacesInPartsTD As Boolean = False

    <NonSerialized>
    Private HideLaximoOENumbersToNonBussinesCustomers As Boolean = False

    <NonSerialized>
    Private HideOrderConfirmEmail As Boolean = False

    ''' <summary>
    ''' One of the NonSerialized flags initialised to True; deserialization turns it False because
    ''' initializers are skipped.
    ''' </summary>
    <NonSerialized>
    Private SendOrderConfirmEmail As Boolean = True

    <NonSerialized>
    Private EnabledCheckedCompany As Boolean = False

    ''' <summary>
    ''' Empty by default and stored as given by SetIpFtpImageFolder; no path validation is done
    ''' here.
    ''' </summary>
    <NonSerialized>
    Private IpFtpImageFolder As String = String.Empty

    <NonSerialized>
    Private ShowDueDate As Boolean = False

    ''' <summary>
    ''' Initialised to True, so like other True-initialised NonSerialized flags it reads False after
    ''' deserialization until set again.
    ''' </summary>
    <NonSerialized>
    Private EnabledCheckedCompanyNextStep As Boolean = True

    <NonSerialized>
    Private DisplayICInPersonalRegisterForm As Boolean = False

    <NonSerialized>
    Private SentInOrder As Boolean = False

    ''' <summary>
    ''' Same True-to-False rule after deserialization applies to this popup flag.
    ''' </summary>
    <NonSerialized>
    Private ShowAfterLoginGroupPopup As Boolean = True

    ''' <summary>
    ''' Returned as text by GetShowSystemReplaces even though it is a Boolean.
    ''' </summary>
    <NonSerialized>
    Private ShowSystemReplaces As Boolean = True

    <NonSerialized>
    Private UnpackUniversalGroupTitleOnClick As Boolean = False

    ''' <summary>
    ''' Initialised to True and returned as text by GetShowProductsUnderUniCategories.
    ''' </summary>
    <NonSerialized>
    Private ShowProductsUnderUniCategories As Boolean = True

    ''' <summary>
    ''' Initialised to True, so freshly constructed settings hide the footer text while deserialized
    ''' ones do not.
    ''' </summary>
    <NonSerialized>
    Private HideFooterTecDocText As Boolean = True

    <NonSerialized>
    Private ShowDistributedStocksInDeliveryTimesPopup As Boolean = False

    <NonSerialized>
    Private HideReplacements As Boolean = False

    <NonSerialized>
    Private HideSuppliers As Boolean = False

    <NonSerialized>
    Private HideTecDocPanelInDirectSearch As Boolean = False

    ''' <summary>
    ''' Built lazily: it stays Nothing until SetBasketImportTypes or GetBasketImportTypes runs.
    ''' Being NonSerialized, it is rebuilt from defaults on the first read after deserialization.
    ''' </summary>
    <NonSerialized>
    Private BasketImportTypes As List(Of Enums.EshopBasketImportType)

    ''' <summary>
    ''' Plain text returned unchanged by GetLiveChatScript.
    ''' </summary>
    <NonSerialized>
    Private LiveChatScript As String = String.Empty

    <NonSerialized>
    Private UseCentralStocks As Boolean = False

    ''' <summary>
    ''' Separate from the order trading-terms fields above; it is only stored and returned through
    ''' its get/set pair.
    ''' </summary>
    <NonSerialized>
    Private CheckedTradingTerms As Boolean = False

    <NonSerialized>
    Private UseUniversalPartsRelatedGroup As Boolean = False

    <NonSerialized>
    Private DisplayCityAndStreetInBoxUser As Boolean = False

    <NonSerialized>
    Private ShowEETMessageInFooter As Boolean = False

    <NonSerialized>
    Private ShowRegistrationCAPTCHA As Boolean = False

    <NonSerialized>
    Private HideBasketPDFExport As Boolean = False

    <NonSerialized>
    Private EnableBlueStateForTomorowDeliveryTime As Boolean = False

    ''' <summary>
    ''' A switch and its integer default mode. The integer is stored as given and not checked
    ''' against any set of modes.
    ''' </summary>
    <NonSerialized>
    Private EnableShowTypePriceVat As Boolean = False
    <NonSerialized>
    Private DefaultShowTypePriceVat As Integer = 0

    ''' <summary>
    ''' SetEnableShowSettingPriceFilter takes an Integer and stores its truth value here, so any
    ''' non-zero number becomes True.
    ''' </summary>
    <NonSerialized>
    Private EnableShowSettingPriceFilter As Boolean = False

    ''' <summary>
    ''' Default filter value, stored and returned unchanged through its Integer get/set pair.
    ''' </summary>
    <NonSerialized>
    Private DefaultSettingPriceFilter As Integer = 0

    <NonSerialized>
    Private ShowUserInTitle As Boolean = False

    ''' <summary>
    ''' A free string; nothing in this class parses it.
    ''' </summary>
    <NonSerialized>
    Private HideOtherStocksForCountry As String = ""

    ''' <summary>
    ''' Page-size default of 50; after deserialization it becomes 0 until
    ''' SetCountItemForPageUserChange runs again.
    ''' </summary>
    <NonSerialized>
    Private CountItemForPageUserChange As Integer = 50

    ''' <summary>
    ''' Defaults to True and is read through GetEnabledShowPricesForWorkshop, whose name differs
    ''' from the field's.
    ''' </summary>
    <NonSerialized>
    Private ShowPricesForWorkshop As Boolean = True

    <NonSerialized>
    Private _customDeliveryTime As Boolean = False
    ''' <summary>
    ''' Millisecond offset between a synchronised reference time and the local clock, set by
    ''' SynchronizedSpecialTime. At 0, GetSpecialTimeNow equals DateTime.Now.
    ''' </summary>
    <NonSerialized>
    Private _timeDifferentInMilisecond As Double = 0

    <NonSerialized>
    Private enabledBetterApplOrders As Boolean = False

    ''' <summary>
    ''' Starts as Running. SetEshopMode accepts a raw Integer, so numbers outside the enum can be
    ''' stored.
    ''' </summary>
    <NonSerialized>
    Private EshopMode As Enums.EshopMode = Enums.EshopMode.Running
    ''' <summary>
    ''' Has no initializer and starts at 0. Description and ThankYouPageDescription below also have
    ''' none and start as Nothing, not as empty strings.
    ''' </summary>
    <NonSerialized>
    Private EshopIDReloader As Integer
    <NonSerialized>
    Private Description As String
    <NonSerialized>
    Private ThankYouPageDescription As String

    ''' <summary>
    ''' Defaults to ChildPrice; changed through SetTypeOfPriceInOrder without validation.
    ''' </summary>
    <NonSerialized>
    Private _orderPriceType As Enums.TypeOfPriceInOrder = Enums.TypeOfPriceInOrder.ChildPrice

    <NonSerialized>
    Private _enableTranslateOfStock As Boolean = False

    <NonSerialized>
    Private _UseCaptcha As Boolean = False

    ''' <summary>
    ''' Empty by default; returned unchanged by GetV9Button.
    ''' </summary>
    <NonSerialized>
    Private _V9Button As String = String.Empty
    <NonSerialized>
    Private _GDPRInRegistration As Boolean = False

    <NonSerialized>
    Private _AutomaticFillRegistrationOrderConfirmEmail As Boolean = False

    ''' <summary>
    ''' One more True-initialised NonSerialized flag, so it reads False after deserialization.
    ''' </summary>
    <NonSerialized>
    Private _ShowNoteInOrder As Boolean = True

    <NonSerialized>
    Private _GDPRinOrder As Boolean = False

    <NonSerialized>
    Private _CustomStockTranslate As Boolean = False

    <NonSerialized>
    Private _CustomHeaderStockTranslate As Boolean = False

    ''' <summary>
    ''' The four _Laximo values are NonSerialized, so binary serialization does not write them and
    ''' they must be assigned again after deserialization.
    ''' </summary>
    <NonSerialized>
    Private _LaximoAuth As String = String.Empty
    <NonSerialized>
    Private _LaximoLogin As String = String.Empty
    <NonSerialized>
    Private _LaximoWsNewUrl As String = String.Empty
    <NonSerialized>
    Private _LaximoPassword As String = String.Empty

    ''' <summary>
    ''' Registration warehouse, registration price level, branch price level and _DefaultIdStredisko
    ''' all start at -1 and are stored unchecked by their setters.
    ''' </summary>
    <NonSerialized>
    Private _CustomerRegistrationDefaultWarehouse As Integer = -1

    <NonSerialized>
    Private _CustomerRegistrationDefaultPriceLevel As Integer = -1

    <NonSerialized>
    Private _EshopPriceLevelBranch As Integer = -1

    ''' <summary>
    ''' Custom confirmation text for orders, empty by default and returned unchanged.
    ''' </summary>
    <NonSerialized>
    Private _OrderCustomConfirmation As String = String.Empty

    <NonSerialized>
    Private _DefaultIdStredisko As Integer = -1

    <NonSerialized>
    Private _HideNoteInDeliveryNote As Boolean = False
    <NonSerialized>
    Private _ShowWorkshopSelectInOrder As Boolean = False
    ''' <summary>
    ''' Written by SetSubMainWarehouse and read by GetNameMainWarehouse; the two method names differ
    ''' but share this field.
    ''' </summary>
    <NonSerialized>
    Private _subMainWarehouse As String = String.Empty
#End Region

    ''' <summary>
    ''' Both delivery-time lists are created eagerly, so reading either property yields an object
    ''' rather than Nothing until a caller replaces it.
    ''' </summary>
    Public Property DeliveryTimes2Supplier As RALMETEC.DeliveryTimesList = New RALMETEC.DeliveryTimesList
    Public Property DeliveryTimes2Branch As RALMETEC.DeliveryTimesList = New RALMETEC.DeliveryTimesList
    ''' <summary>
    ''' Basket and order visibility switches, all True by default and serialized through their
    ''' backing fields.
    ''' </summary>
    Public Property Basket_ShowAddItem As Boolean = True
    Public Property Basket_ShowImportItems As Boolean = True
    Public Property Order_ShowOrderType As Boolean = True
    Public Property Order_ShowNotOnStock As Boolean = True

    Public Property Order_ShowStock As Boolean = True
    Public Property Order_ShowDelivery As Boolean = True

    ''' <summary>
    ''' Only GetPausedItems and SetPausedItems touch this field, and being NonSerialized it resets
    ''' to False after deserialization.
    ''' </summary>
    <NonSerialized>
    Private _PausedItems As Boolean = False
    Function GetPausedItems() As Boolean
        Return _PausedItems
    End Function
    Sub SetPausedItems(value As Boolean)
        _PausedItems = value
    End Sub
    ''' <summary>
    ''' Converts the Object-typed field to Boolean on every read.
    ''' </summary>
    Function getEnforceOrderConfirmTradingTerms() As Boolean
        Return _EnforceOrderConfirmTradingTerms
    End Function
    ''' <summary>
    ''' Stores the Boolean boxed into the Object field, which is serialized.
    ''' </summary>
    Sub setEnforceOrderConfirmTradingTerms(value As Boolean)
        _EnforceOrderConfirmTradingTerms = value
    End Sub

    Public Property ShowTecDocMarks As Boolean = False
    Public Property ShowTecDocParams As Boolean = False
    Public Property ShopUrl As String = String.Empty
    ''' <summary>
    ''' Integer-to-Integer map kept sorted by key; keys are unique, so Add with an existing key
    ''' throws while the indexer overwrites.
    ''' </summary>
    Public Property Distributor2ReturnDays As New SortedList(Of Integer, Integer)
    Public Property SplitOrderItems As Boolean = False

    ''' <summary>
    ''' Created eagerly so the property is usable without assignment.
    ''' </summary>
    Public Property PrevodyDaniPartneru As New PrevodyDaniPartneru


    ''' <summary>
    ''' Plain text shown as-is; the property performs no trimming.
    ''' </summary>
    Public Property Slogan As String = ""
    Public Property ZpetneListy_BlokovatOdkup As Boolean = False

    ''' <summary>
    ''' The two LogoAdditional groups each hold an image value, a tooltip and a link, all empty by
    ''' default and independent of one another.
    ''' </summary>
    Public Property LogoAdditional1 As String = String.Empty
    Public Property LogoAdditional1Tooltip As String = String.Empty
    Public Property LogoAdditional1Link As String = String.Empty

    Public Property LogoAdditional2 As String = String.Empty
    Public Property LogoAdditional2Tooltip As String = String.Empty
    Public Property LogoAdditional2Link As String = String.Empty

    ''' <summary>
    ''' Tracking codes and scripts stored as plain strings, empty by default; nothing here validates
    ''' or escapes them.
    ''' </summary>
    Public Property SklikConversionCodeBeforeOrderv2 As String = String.Empty
    Public Property SklikConversionCodeBeforeOrder As String = String.Empty
    Public Property SklikRetargetingID As String = String.Empty

    Public Property ZboziConversionCode As String = String.Empty
    Public Property GoogleTagManagerScript As String = String.Empty
    Public Property GoogleAnalyticsScript As String = String.Empty
    Public Property ShowMOCInSmallCart As Boolean = False

#Region "Set Get Mehods"
    ''' <summary>
    ''' Stores the tab used by product detail; the value is serialized with the class.
    ''' </summary>
    Public Sub setDefaultSelectedTabProductDetail(ByVal i As Enums.DetailMainSelectedTabID)

        _DefaultSelectedTabProductDetail = i

    End Sub
    Public Function getDefaultSelectedTabProductDetail() As Enums.DetailMainSelectedTabID

        Return _DefaultSelectedTabProductDetail

    End Function
    ''' <summary>
    ''' Accepts any value, including the initial -1; the field is lost on binary serialization.
    ''' </summary>
    Public Sub setDefaultSelectedTabProductGrid(ByVal i As Enums.DetailMainSelectedTabID)

        _DefaultSelectedTabProductGrid = i

    End Sub
    Public Function getDefaultSelectedTabProductGrid() As Enums.DetailMainSelectedTabID
        Return _DefaultSelectedTabProductGrid
    End Function
    ''' <summary>
    ''' The three getVisible methods read the OrderShow...InSetting flags, not the Order_Show
    ''' auto-properties.
    ''' </summary>
    Public Function getVisibleOrderShowStockInSetting() As Boolean
        Return _OrderShowStockInSetting
    End Function
    Public Function getVisibleOrderShowDeliverInSetting() As Boolean
        Return _OrderShowDeliverInSetting
    End Function
    Public Function getVisibleOrderShowNotOnStockInSetting() As Boolean
        Return _OrderShowNotOnStockInSetting
    End Function
    ''' <summary>
    ''' Setters for the InSetting flags; they do not change Order_ShowStock, Order_ShowDelivery or
    ''' Order_ShowNotOnStock.
    ''' </summary>
    Public Sub setVisibleOrderShowStockInSetting(ByVal value As Boolean)
        _OrderShowStockInSetting = value
    End Sub
    Public Sub setVisibleOrderShowDeliverInSetting(ByVal value As Boolean)
        _OrderShowDeliverInSetting = value
    End Sub
    Public Sub setVisibleOrderShowNotOnStockInSetting(ByVal value As Boolean)
        _OrderShowNotOnStockInSetting = value
    End Sub
    Public Function getHideOrderNote() As Boolean
        Return _HideOrderNote
    End Function
    Public Sub setHideOrderNote(ByVal value As Boolean)
        _HideOrderNote = value
    End Sub
    Public Function getDisableDeliveryNoteAsPayment() As Boolean
        Return _DisableDeliveryNoteAsPayment
    End Function
    Public Sub setDisableDeliveryNoteAsPayment(ByVal value As Boolean)
        _DisableDeliveryNoteAsPayment = value
    End Sub
    Public Function getGoogleRemarketingScript() As String
        Return _GoogleRemarketingScript
    End Function
    Public Sub setGoogleRemarketingScript(ByVal value As String)
        _GoogleRemarketingScript = value
    End Sub
    Public Function getGoogleConversionScript() As String
        Return _GoogleConversionScript
    End Function
    Public Sub setGoogleConversionScript(ByVal value As String)
        _GoogleConversionScript = value
    End Sub
    Public Function getHeurekaConversionKey() As String
        Return _HeurekaConversionKey
    End Function
    Public Sub setHeurekaConversionKey(ByVal value As String)
        _HeurekaConversionKey = value
    End Sub

    Public Function getCustomLaximoProductMessage() As String
        Return _CustomLaximoProductMessage
    End Function
    Public Sub setCustomLaximoProductMessage(ByVal value As String)
        _CustomLaximoProductMessage = value
    End Sub
    ''' <summary>
    ''' Returns either the whole parsed feed properties element or the first property child whose
    ''' type attribute equals the requested feed type's name. Any exception falls back to the whole
    ''' element, which is Nothing if setXmlFeedProperties has not stored valid XML.
    ''' </summary>
    Public Function getXmlFeedProperties(Optional XmlFeedType As Ecommerce.XMLFeed.XmlFeedType = Nothing) As Xml.XmlNode
        Try
            ' Nothing for an enum parameter is its zero value, so passing the member whose value
            ' is 0 behaves like omitting the argument and returns the whole element.
            If XmlFeedType <> Nothing Then
                ' The absolute path works because the stored element still belongs to its
                ' XmlDocument. The root must be named properties, and the filter uses the member
                ' name from ToString; a member named Daily, for example, produces [@type='Daily'].
                Dim x As Xml.XmlNodeList = _XmlFeedProperties.SelectNodes("/properties/property[@type='" & XmlFeedType.ToString & "']")
                ' The XmlNodeList indexer returns Nothing for an empty list, so an unmatched type
                ' yields Nothing rather than an exception.
                Return x(0)
            Else
                Return _XmlFeedProperties
            End If
        Catch ex As Exception
            ' Reached when no XML is stored, because SelectNodes is called on Nothing, or when the
            ' expression fails; either way the stored element is returned as-is.
            Return _XmlFeedProperties
        End Try
    End Function
    ''' <summary>
    ''' Parses the text into a fresh XmlDocument and keeps only its document element; the
    ''' XmlDocument stays reachable through that element's owner.
    ''' </summary>
    Public Sub setXmlFeedProperties(ByVal value As String)
        Try
            Dim XmlFeedProperties As New Xml.XmlDocument
            XmlFeedProperties.LoadXml(value)
            _XmlFeedProperties = XmlFeedProperties.DocumentElement
        Catch ex As Exception
            ' Malformed text, or text that cannot be loaded, clears the previous value instead of
            ' keeping it.
            _XmlFeedProperties = Nothing
        End Try
    End Sub
    Public Function getUseToleranceDaysLimitWhenInDebt() As Boolean
        Return _UseToleranceDaysLimitWhenInDebt
    End Function
    Public Sub setUseToleranceDaysLimitWhenInDebt(ByVal value As Boolean)
        _UseToleranceDaysLimitWhenInDebt = value
    End Sub
    Public Function getHideRegisterConfirmLinkInEmail() As Boolean
        Return HideRegisterConfirmLinkInEmail
    End Function
    Public Sub setHideRegisterConfirmLinkInEmail(ByVal value As Boolean)
        HideRegisterConfirmLinkInEmail = value
    End Sub
    Public Function getSuggestedItemBeforeAddingToCart() As Boolean
        Return SuggestedItemBeforeAddingToCart
    End Function
    Public Sub setSuggestedItemBeforeAddingToCart(ByVal value As Boolean)
        SuggestedItemBeforeAddingToCart = value
    End Sub
    Public Function getLockedInvoicesOnly() As Boolean
        Return LockedInvoicesOnly
    End Function
    Public Sub setLockedInvoicesOnly(ByVal value As Boolean)
        LockedInvoicesOnly = value
    End Sub
    Public Function getParseDeliveryInfoInNote() As Boolean
        Return ParseDeliveryInfoInNote
    End Function
    Public Sub setParseDeliveryInfoInNote(ByVal value As Boolean)
        ParseDeliveryInfoInNote = value
    End Sub
    ''' <summary>
    ''' Returns the whole after-registration messages element, or the first message whose lang
    ''' attribute matches LanguageCode. Nothing or an empty code selects the whole element.
    ''' </summary>
    Public Function getCustomAfterRegistrationEmail(Optional LanguageCode As String = "") As Xml.XmlNode
        Try
            If LanguageCode <> String.Empty Then
                ' The root must be named messages. A code containing an apostrophe makes the XPath
                ' expression invalid; the exception is caught below and the whole element is
                ' returned.
                Dim x As Xml.XmlNodeList = CustomAfterRegistrationEmail.SelectNodes("/messages/message[@lang='" & LanguageCode & "']")
                ' Nothing when no message has that language code.
                Return x(0)
            Else
                Return CustomAfterRegistrationEmail
            End If
        Catch ex As Exception
            ' Also reached when nothing has been stored, since SelectNodes on Nothing throws; the
            ' result is then Nothing.
            Return CustomAfterRegistrationEmail
        End Try
    End Function
    ''' <summary>
    ''' Parses the text like setXmlFeedProperties does: on success it keeps the document element, on
    ''' any failure it clears the field. Callers get no return value.
    ''' </summary>
    Public Function setCustomAfterRegistrationEmail(ByVal value As String)
        Try
            Dim TempXmlDoc As New Xml.XmlDocument
            TempXmlDoc.LoadXml(value)
            CustomAfterRegistrationEmail = TempXmlDoc.DocumentElement
        Catch ex As Exception
            CustomAfterRegistrationEmail = Nothing
        End Try
    End Function
    Public Function getFacebookPixelScript() As String
        Return _FacebookPixelScript
    End Function
    Public Sub setFacebookPixelScript(ByVal value As String)
        _FacebookPixelScript = value
    End Sub
    Public Function getIsCountryRequired() As Boolean
        Return _isCountryRequired
    End Function
    Public Sub setIsCountryRequired(ByVal value As Boolean)
        _isCountryRequired = value
    End Sub
    Public Function getIsBasketSumWithVAT() As Boolean
        Return _isBasketSumWithVAT
    End Function
    Public Sub setIsBasketSumWithVAT(ByVal value As Boolean)
        _isBasketSumWithVAT = value
    End Sub
    Public Function getIsDeliveryNotesInvoiceStatusRequired() As Boolean
        Return _IsDeliveryNotesInvoiceStatusRequired
    End Function
    Public Sub setIsDeliveryNotesInvoiceStatusRequired(ByVal value As Boolean)
        _IsDeliveryNotesInvoiceStatusRequired = value
    End Sub
    Public Function getHideWithVATOnOrderPDF() As Boolean
        Return _HideWithVATOnOrderPDF
    End Function
    Public Sub setHideWithVATOnOrderPDF(ByVal value As Boolean)
        _HideWithVATOnOrderPDF = value
    End Sub
    Public Function getHideFavouriteStarButton() As Boolean
        Return _HideFavouriteStarButton
    End Function
    Public Sub setHideFavouriteStarButton(ByVal value As Boolean)
        _HideFavouriteStarButton = value
    End Sub
    ''' <summary>
    ''' The only accessor for UseDeliveryTimes, which has no property form.
    ''' </summary>
    Public Function getUseDeliveryTimes() As Boolean
        Return UseDeliveryTimes
    End Function
    Public Sub setUseDeliveryTimes(ByVal value As Boolean)
        UseDeliveryTimes = value
    End Sub
    Public Function getCheckedTradingTerms() As Boolean
        Return CheckedTradingTerms
    End Function
    Public Sub setCheckedTradingTerms(ByVal value As Boolean)
        CheckedTradingTerms = value
    End Sub
    Public Function GetUseUniversalPartsRelatedGroup() As Boolean
        Return UseUniversalPartsRelatedGroup
    End Function
    Public Sub SetUseUniversalPartsRelatedGroup(ByVal value As Boolean)
        UseUniversalPartsRelatedGroup = value
    End Sub
    Public Function GetCustomerRegistrationDefaultWarehouse() As Integer
        Return _CustomerRegistrationDefaultWarehouse
    End Function
    Public Sub SetCustomerRegistrationDefaultWarehouse(ByVal value As Integer)
        _CustomerRegistrationDefaultWarehouse = value
    End Sub
    Public Function GetCustomerRegistrationDefaultPriceLevel() As Integer
        Return _CustomerRegistrationDefaultPriceLevel
    End Function
    Public Sub SetCustomerRegistrationDefaultPriceLevel(ByVal value As Integer)
        _CustomerRegistrationDefaultPriceLevel = value
    End Sub
    Public Function GetAllowSubUserManagement() As Boolean
        Return AllowSubUserManagement
    End Function
    Public Sub SetAllowSubUserManagement(ByVal value As Boolean)
        AllowSubUserManagement = value
    End Sub
    Public Function GetAllowSubUserMarginManagement() As Boolean
        Return AllowSubUserMarginManagement
    End Function
    Public Sub SetAllowSubUserMarginManagement(ByVal value As Boolean)
        AllowSubUserMarginManagement = value
    End Sub
    ''' <summary>
    ''' Returns the stored text unchanged; an empty string is the default.
    ''' </summary>
    Public Function GetInfolistInvoicesHiddenCollumns() As String
        Return InfolistInvoicesHiddenCollumns
    End Function
    Public Sub SetShowSystemReplaces(ByVal value As Boolean)
        ShowSystemReplaces = value
    End Sub
    ''' <summary>
    ''' The declared return type is String, so the Boolean comes back as the text "True" or "False";
    ''' the next two getters behave the same way.
    ''' </summary>
    Public Function GetShowSystemReplaces() As String
        Return ShowSystemReplaces
    End Function
    Public Sub SetUnpackUniversalGroupTitleOnClick(ByVal value As Boolean)
        UnpackUniversalGroupTitleOnClick = value
    End Sub
    Public Function GetUnpackUniversalGroupTitleOnClick() As String
        Return UnpackUniversalGroupTitleOnClick
    End Function
    Public Sub SetShowProductsUnderUniCategories(ByVal value As Boolean)
        ShowProductsUnderUniCategories = value
    End Sub
    Public Function GetShowProductsUnderUniCategories() As String
        Return ShowProductsUnderUniCategories
    End Function
    Public Sub SetHideFooterTecDocText(ByVal value As Boolean)
        HideFooterTecDocText = value
    End Sub
    Public Function GetHideFooterTecDocText() As Boolean
        Return HideFooterTecDocText
    End Function
    Public Sub SetShowDistributedStocksInDeliveryTimesPopup(ByVal value As Boolean)
        ShowDistributedStocksInDeliveryTimesPopup = value
    End Sub
    Public Function GetShowDistributedStocksInDeliveryTimesPopup() As Boolean
        Return ShowDistributedStocksInDeliveryTimesPopup
    End Function
    Public Sub SetHideReplacements(ByVal value As Boolean)
        HideReplacements = value
    End Sub
    Public Function GetHideReplacements() As Boolean
        Return HideReplacements
    End Function
    Public Sub SetHideSuppliers(ByVal value As Boolean)
        HideSuppliers = value
    End Sub
    Public Function GetHideSuppliers() As Boolean
        Return HideSuppliers
    End Function
    Public Sub SetHideTecDocPanelInDirectSearch(ByVal value As Boolean)
        HideTecDocPanelInDirectSearch = value
    End Sub
    Public Function GetHideTecDocPanelInDirectSearch() As Boolean
        Return HideTecDocPanelInDirectSearch
    End Function
    ''' <summary>
    ''' Fills the basket import type list. An empty or Nothing value adds the five default types;
    ''' otherwise each semicolon-separated number that names a defined EshopBasketImportType member
    ''' is added. Entries are appended to whatever the list already holds, so a second call adds to
    ''' the previous result rather than replacing it and can create duplicates.
    ''' </summary>
    Public Sub SetBasketImportTypes(ByVal value As String)
        ' Creates the list on first use, so later calls append to the same instance.
        If BasketImportTypes Is Nothing Then
            BasketImportTypes = New List(Of Enums.EshopBasketImportType)
        End If
        ' Only an empty or Nothing value yields the defaults. A non-empty value whose parts are
        ' all invalid leaves the list empty, not defaulted.
        If String.IsNullOrEmpty(value) Then
            BasketImportTypes.Add(Enums.EshopBasketImportType.Semicolon_CodeAmount)
            BasketImportTypes.Add(Enums.EshopBasketImportType.Semicolon_CodeManufacturerAmount)
            BasketImportTypes.Add(Enums.EshopBasketImportType.Tabulator_CodeAmount)
            BasketImportTypes.Add(Enums.EshopBasketImportType.Semicolon_IndexPrefixAmount)
            BasketImportTypes.Add(Enums.EshopBasketImportType.Semicolon_EANAmount)
        Else
            ' Splitting "2;abc;;3" gives four parts; "abc" and the empty part fail IsNumeric and
            ' are skipped, and so is any number with no defined member.
            Dim arr() As String = value.Split(";")
            For Each item As String In arr
                ' AndAlso makes CInt run only on numeric text, so non-numeric parts are skipped
                ' without throwing.
                If IsNumeric(item) AndAlso [Enum].IsDefined(GetType(Enums.EshopBasketImportType), CInt(item)) = True Then
                    BasketImportTypes.Add(CType(item, Enums.EshopBasketImportType))
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Fills the defaults on first read when no setter has run, including after deserialization.
    ''' The live field is returned, so a caller that changes the list changes the setting itself.
    ''' </summary>
    Public Function GetBasketImportTypes() As List(Of Enums.EshopBasketImportType)
        If BasketImportTypes Is Nothing Then SetBasketImportTypes(String.Empty)
        Return BasketImportTypes
    End Function
    Public Sub SetLiveChatScript(ByVal value As String)
        LiveChatScript = value
    End Sub
    Public Function GetLiveChatScript() As String
        Return LiveChatScript
    End Function
    Public Sub SetUseCentralStocks(ByVal value As Boolean)
        UseCentralStocks = value
    End Sub
    Public Function GetUseCentralStocks() As Boolean
        Return UseCentralStocks
    End Function
    Public Sub SetDisplayCityAndStreetInBoxUser(ByVal value As Boolean)
        DisplayCityAndStreetInBoxUser = value
    End Sub
    Public Function GetDisplayCityAndStreetInBoxUser() As Boolean
        Return DisplayCityAndStreetInBoxUser
    End Function
    Public Sub SetShowEETMessageInFooter(ByVal value As Boolean)
        ShowEETMessageInFooter = value
    End Sub
    Public Function GetShowEETMessageInFooter() As Boolean
        Return ShowEETMessageInFooter
    End Function
    Public Sub SetShowRegistrationCAPTCHA(ByVal value As Boolean)
        ShowRegistrationCAPTCHA = value
    End Sub
    Public Function GetShowRegistrationCAPTCHA() As Boolean
        Return ShowRegistrationCAPTCHA
    End Function
    Public Sub SetEnableBlueStateForTomorowDeliveryTime(ByVal value As Boolean)
        EnableBlueStateForTomorowDeliveryTime = value
    End Sub
    Public Function GetEnableBlueStateForTomorowDeliveryTime() As Boolean
        Return EnableBlueStateForTomorowDeliveryTime
    End Function
    ''' <summary>
    ''' The String argument is converted to Boolean on assignment: text such as "True", "False" or a
    ''' number converts, and any other text throws InvalidCastException.
    ''' </summary>
    Public Sub SetHideBasketPDFExport(ByVal value As String)
        HideBasketPDFExport = value
    End Sub
    Public Function GetHideBasketPDFExport() As Boolean
        Return HideBasketPDFExport
    End Function
    ''' <summary>
    ''' Stores the text unchanged; GetInfolistInvoicesHiddenCollumns returns it as given.
    ''' </summary>
    Public Sub SetInfolistInvoicesHiddenCollumns(ByVal value As String)
        InfolistInvoicesHiddenCollumns = value
    End Sub
    Public Function GetHighlightOverdueInvoices() As Boolean
        Return HighlightOverdueInvoices
    End Function
    Public Sub SetHighlightOverdueInvoices(ByVal value As Boolean)
        HighlightOverdueInvoices = value
    End Sub
    Public Function GetShowCustomLinks() As Boolean
        Return ShowCustomLinks
    End Function
    Public Sub SetShowCustomLinks(ByVal value As Boolean)
        ShowCustomLinks = value
    End Sub
    Public Function GetViewReplacesInPartsTD() As Boolean
        Return ViewReplacesInPartsTD
    End Function
    Public Sub SetViewReplacesInPartsTD(ByVal value As Boolean)
        ViewReplacesInPartsTD = value
    End Sub
    Public Function GetHideLaximoOENumbersToNonBussinesCustomers() As Boolean
        Return HideLaximoOENumbersToNonBussinesCustomers
    End Function
    Public Sub SetHideLaximoOENumbersToNonBussinesCustomers(ByVal value As Boolean)
        HideLaximoOENumbersToNonBussinesCustomers = value
    End Sub
    Public Function GetHideOrderConfirmEmail() As Boolean
        Return HideOrderConfirmEmail
    End Function
    Public Sub SetHideOrderConfirmEmail(ByVal value As Boolean)
        HideOrderConfirmEmail = value
    End Sub
    Public Function GetSendOrderConfirmEmail() As Boolean
        Return SendOrderConfirmEmail
    End Function
    Public Sub SetSendOrderConfirmEmail(ByVal value As Boolean)
        SendOrderConfirmEmail = value
    End Sub
    Public Function GetEnabledCheckedCompany() As Boolean
        Return EnabledCheckedCompany
    End Function
    Public Sub SetEnabledCheckedCompany(ByVal value As Boolean)
        EnabledCheckedCompany = value
    End Sub

    Public Sub SetIpFtpImageFolder(ByVal value As String)
        IpFtpImageFolder = value
    End Sub

    Public Function GetIpFtpImageFolder() As String
        Return IpFtpImageFolder
    End Function

    Public Sub SetShowDueDate(ByVal value As Boolean)
        ShowDueDate = value
    End Sub

    Public Function GetShowDueDate() As Boolean
        Return ShowDueDate
    End Function

    Public Sub SetEnableShowTypePriceVat(ByVal value As Boolean)
        EnableShowTypePriceVat = value
    End Sub
    Public Function GetEnableShowTypePriceVat() As Boolean
        Return EnableShowTypePriceVat
    End Function
    Public Sub SetDefaultShowTypePriceVat(ByVal value As Integer)
        DefaultShowTypePriceVat = value
    End Sub
    Public Function GetDefaultShowTypePriceVat() As Integer
        Return DefaultShowTypePriceVat
    End Function


    ''' <summary>
    ''' Returns the flag set by SetEnableShowSettingPriceFilter, which arrives as an Integer.
    ''' </summary>
    Public Function GetEnableShowSettingPriceFilter() As Boolean
        Return EnableShowSettingPriceFilter
    End Function

    Public Sub SetHideOtherStocksForCountry(ByVal value As String)
        HideOtherStocksForCountry = value
    End Sub

    Public Function GetHideOtherStocksForCountry() As String
        Return HideOtherStocksForCountry
    End Function

    ''' <summary>
    ''' The Integer is converted to Boolean: 0 becomes False and any other number, such as 2 or -1,
    ''' becomes True.
    ''' </summary>
    Public Sub SetEnableShowSettingPriceFilter(ByVal value As Integer)
        EnableShowSettingPriceFilter = value
    End Sub

    Public Function GetDefaultSettingPriceFilter() As Integer
        Return DefaultSettingPriceFilter
    End Function

    ''' <summary>
    ''' The Integer is stored in the enum field without checking that it names a defined mode.
    ''' </summary>
    Public Sub SetEshopMode(ByVal value As Integer)
        EshopMode = value
    End Sub
    Public Function GetEshopMode() As Enums.EshopMode
        Return EshopMode
    End Function
    Public Sub SetEshopIDReloader(ByVal value As Integer)
        EshopIDReloader = value
    End Sub
    ''' <summary>
    ''' Reads the value written by SetEshopIDReloader, which is 0 when that setter has never run.
    ''' </summary>
    Public Function GetIDReloader() As Integer
        Return EshopIDReloader
    End Function

    ''' <summary>
    ''' The pair is spelled Descritpion as it stands; callers must use that spelling. The field
    ''' starts as Nothing.
    ''' </summary>
    Public Sub SetDescritpion(ByVal value As String)
        Description = value
    End Sub
    Public Function GetDescritpion() As String
        Return Description
    End Function

    ''' <summary>
    ''' Starts as Nothing, not as an empty string, until this setter runs.
    ''' </summary>
    Public Sub SetThankYouPageDescription(ByVal value As String)
        ThankYouPageDescription = value
    End Sub
    Public Function GetThankYouPageDescription() As String
        Return ThankYouPageDescription
    End Function

    ''' <summary>
    ''' Stores the filter default read by GetDefaultSettingPriceFilter.
    ''' </summary>
    Public Sub SetDefaultSettingPriceFilter(ByVal value As Integer)
        DefaultSettingPriceFilter = value
    End Sub

    Public Sub SetShowUserInTitle(ByVal value As Boolean)
        ShowUserInTitle = value
    End Sub

    Public Function GetShowUserInTitle() As Boolean
        Return ShowUserInTitle
    End Function


    Public Function GetEnabledCheckedCompanyNextStep() As Boolean
        Return EnabledCheckedCompanyNextStep
    End Function
    Public Sub SetEnabledCheckedCompanyNextStep(ByVal value As Boolean)
        EnabledCheckedCompanyNextStep = value
    End Sub
    Public Function GetDisplayICInPersonalRegisterForm() As Boolean
        Return DisplayICInPersonalRegisterForm
    End Function
    Public Sub SetDisplayICInPersonalRegisterForm(ByVal value As Boolean)
        DisplayICInPersonalRegisterForm = value
    End Sub

    Public Function GetSentInOrder() As Boolean
        Return SentInOrder
    End Function
    Public Sub SetSentInOrder(ByVal value As Boolean)
        SentInOrder = value
    End Sub
    Public Function GetShowAfterLoginGroupPopup() As Boolean
        Return ShowAfterLoginGroupPopup
    End Function
    Public Sub SetShowAfterLoginGroupPopup(ByVal value As Boolean)
        ShowAfterLoginGroupPopup = value
    End Sub
    ''' <summary>
    ''' Returns Rights.None on a new object, but the enum's zero value after deserialization.
    ''' </summary>
    Public Function GetReturnItemsRightsGlobal() As RALMETEC.ZpetneListy.Enums.Rights
        Return ReturnItemsRightsGlobal
    End Function
    Public Sub SetReturnItemsRightsGlobal(ByVal value As RALMETEC.ZpetneListy.Enums.Rights)
        ReturnItemsRightsGlobal = value
    End Sub
    Public Sub SetEnabledBetterApplOrders(ByVal value As Boolean)
        enabledBetterApplOrders = value
    End Sub
    Public Function GetEnabledBetterApplOrders() As Boolean
        Return enabledBetterApplOrders
    End Function

    ''' <summary>
    ''' Writes the ShowPricesForWorkshop field despite the Enabled in its name.
    ''' </summary>
    Public Sub SetEnabledShowPricesForWorkshop(ByVal value As Boolean)
        ShowPricesForWorkshop = value
    End Sub
    Public Function GetEnabledShowPricesForWorkshop() As Boolean
        Return ShowPricesForWorkshop
    End Function

    Public Sub SetCustomDeliveryTime(ByVal value As Boolean)
        _customDeliveryTime = value
    End Sub
    Public Function GetCustomDeliveryTime() As Boolean
        Return _customDeliveryTime
    End Function

    ''' <summary>
    ''' Records how far the given reference time is from the local clock. If value is 10:00:05 while
    ''' DateTime.Now is 10:00:00, the offset becomes 5000 ms. A value behind local time gives a
    ''' negative offset.
    ''' </summary>
    Public Sub SynchronizedSpecialTime(ByVal value As DateTime)
        _timeDifferentInMilisecond = (value - DateTime.Now).TotalMilliseconds
    End Sub
    ''' <summary>
    ''' Applies the stored offset to the current local time: with a 5000 ms offset, a call at
    ''' 10:01:00 local returns 10:01:05. The offset is NonSerialized, so after deserialization this
    ''' returns plain local time until resynchronised.
    ''' </summary>
    Public Function GetSpecialTimeNow() As DateTime
        Return DateTime.Now.AddMilliseconds(_timeDifferentInMilisecond)
    End Function


    Public Sub SetEnableTranslateOfStock(ByVal value As Boolean)
        _enableTranslateOfStock = value
    End Sub
    Public Function GetEnableTranslateOfStock() As Boolean
        Return _enableTranslateOfStock
    End Function

    Public Sub SetUseCaptcha(ByVal value As Boolean)
        _UseCaptcha = value
    End Sub
    Public Function GetUseCaptcha() As Boolean
        Return _UseCaptcha
    End Function

    ''' <summary>
    ''' Stored and returned unchanged; empty by default.
    ''' </summary>
    Public Sub SetV9Button(ByVal value As String)
        _V9Button = value
    End Sub
    Public Function GetV9Button() As String
        Return _V9Button
    End Function
    Public Sub SetGDPRInRegistration(ByVal value As Boolean)
        _GDPRInRegistration = value
    End Sub
    Public Function GetGDPRInRegistration() As Boolean
        Return _GDPRInRegistration
    End Function


    Public Sub SetShowNoteInOrder(ByVal value As Boolean)
        _ShowNoteInOrder = value
    End Sub
    Public Function GetShowNoteInOrder() As Boolean
        Return _ShowNoteInOrder
    End Function

    Public Sub SetOrderCustomConfirmation(ByVal value As String)
        _OrderCustomConfirmation = value
    End Sub
    Public Function GetOrderCustomConfirmation() As String
        Return _OrderCustomConfirmation
    End Function

    ''' <summary>
    ''' Independent of GLOBAL_IDStredisko; setting one does not change the other.
    ''' </summary>
    Public Sub SetDefaultIdStredisko(ByVal value As Integer)
        _DefaultIdStredisko = value
    End Sub
    Public Function GetDefaultIdStredisko() As Integer
        Return _DefaultIdStredisko
    End Function
    Public Sub SetHideNoteInDeliveryNote(ByVal value As Boolean)
        _HideNoteInDeliveryNote = value
    End Sub
    Public Function GetHideNoteInDeliveryNote() As Boolean
        Return _HideNoteInDeliveryNote
    End Function
    ''' <summary>
    ''' Writes the field that GetNameMainWarehouse returns.
    ''' </summary>
    Public Sub SetSubMainWarehouse(ByVal value As String)
        _subMainWarehouse = value
    End Sub
    ''' <summary>
    ''' Reads the value written by SetSubMainWarehouse; it is empty by default.
    ''' </summary>
    Public Function GetNameMainWarehouse() As String
        Return _subMainWarehouse
    End Function

    Public Sub SetShowWorkshopSelectInOrder(ByVal value As Boolean)
        _ShowWorkshopSelectInOrder = value
    End Sub
    Public Function GetShowWorkshopSelectInOrder() As Boolean
        Return _ShowWorkshopSelectInOrder
    End Function

    Public Sub SetAutomaticFillRegistrationOrderConfirmEmail(ByVal value As Boolean)
        _AutomaticFillRegistrationOrderConfirmEmail = value
    End Sub
    Public Function GetAutomaticFillRegistrationOrderConfirmEmail() As Boolean
        Return _AutomaticFillRegistrationOrderConfirmEmail
    End Function

    ''' <summary>
    ''' Stored unchecked; -1 is the initial value.
    ''' </summary>
    Public Sub SetEshopPriceLevelBranch(ByVal value As Integer)
        _EshopPriceLevelBranch = value
    End Sub
    Public Function GetEshopPriceLevelBranch() As Integer
        Return _EshopPriceLevelBranch
    End Function

    ''' <summary>
    ''' The parameter is declared Value but used as value; Visual Basic identifiers are
    ''' case-insensitive, so both refer to the same parameter. The same holds for the other _Laximo
    ''' setters.
    ''' </summary>
    Public Sub SetLaximoAuth(Value As String)
        _LaximoAuth = value
    End Sub
    Public Function GetLaximoAuth() As String
        Return _LaximoAuth
    End Function

    Public Sub SetLaximoLogin(Value As String)
        _LaximoLogin = value
    End Sub
    Public Sub SetLaximoWsNewUrl(Value As String)
        _LaximoWsNewUrl = value
    End Sub
    Public Function GetLaximoWsNewUrl() As String
        Return _LaximoWsNewUrl
    End Function
    Public Function GetLaximoLogin() As String
        Return _LaximoLogin
    End Function
    Public Sub SetLaximoPassword(Value As String)
        _LaximoPassword = value
    End Sub
    ''' <summary>
    ''' Returns the stored password text unchanged, without trimming.
    ''' </summary>
    Public Function GetLaximoPassword() As String
        Return _LaximoPassword
    End Function

    Public Sub SetGDPRinOrder(ByVal value As Boolean)
        _GDPRinOrder = value
    End Sub
    Public Function GetGDPRinOrder() As Boolean
        Return _GDPRinOrder
    End Function
    Public Sub SetCustomStockTranslate(ByVal value As Boolean)
        _CustomStockTranslate = value
    End Sub
    Public Function GetCustomStockTranslate() As Boolean
        Return _CustomStockTranslate
    End Function
    Public Sub SetCustomHeaderStockTranslate(ByVal value As Boolean)
        _CustomHeaderStockTranslate = value
    End Sub
    Public Function GetCustomHeaderStockTranslate() As Boolean
        Return _CustomHeaderStockTranslate
    End Function


    ''' <summary>
    ''' Accepts any TypeOfPriceInOrder value; the default is ChildPrice.
    ''' </summary>
    Public Sub SetTypeOfPriceInOrder(ByVal value As Enums.TypeOfPriceInOrder)
        _orderPriceType = value
    End Sub
    Public Function GetTypeOfPriceInOrder() As Enums.TypeOfPriceInOrder
        Return _orderPriceType
    End Function

    ''' <summary>
    ''' Stores any Integer, including zero or negatives; the initial value is 50.
    ''' </summary>
    Public Sub SetCountItemForPageUserChange(ByVal value As Integer)
        CountItemForPageUserChange = value
    End Sub
    Public Function GetCountItemForPageUserChange() As Integer
        Return CountItemForPageUserChange
    End Function

#End Region

#Region "Load Settings"

    ''' <summary>
    ''' Outcome codes for loading the settings. _NA is the initial state, and the other numeric
    ''' values are fixed by their declarations.
    ''' </summary>
    Public Enum GlobalSettingLoadResponse
        _NA = -1
        OK = 1
        BarDatabeseVerzion = 4
        ErrorInLoading = 9
    End Enum

    ''' <summary>
    ''' Plain read/write access to the load outcome; no other member of this class changes it.
    ''' </summary>
    Public Property LoadingReponse() As GlobalSettingLoadResponse
        Get
            Return iLoadingReponse
        End Get
        Set(ByVal Value As GlobalSettingLoadResponse)
            iLoadingReponse = Value
        End Set
    End Property

    Public Property LoadingReponseText() As String
        Get
            Return iLoadingReponseText
        End Get
        Set(ByVal Value As String)
            iLoadingReponseText = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The getter trims and the setter stores the raw value, so a round trip can lose spaces.
    ''' </summary>
    Public Property GLOBAL_EshopName() As String
        Get
            Return iGLOBAL_EshopName.Trim
        End Get
        Set(ByVal Value As String)
            iGLOBAL_EshopName = Value
        End Set
    End Property
    ''' <summary>
    ''' Accepts any Integer; -1 is the initial value.
    ''' </summary>
    Public Property GLOBAL_IDProvozovna() As Integer
        Get
            Return iGlobal_IDProvozovna
        End Get
        Set(ByVal Value As Integer)
            iGlobal_IDProvozovna = Value
        End Set
    End Property

    Public Property GLOBAL_IDStredisko() As Integer
        Get
            Return iGlobal_IDStredisko
        End Get
        Set(ByVal Value As Integer)
            iGlobal_IDStredisko = Value
        End Set
    End Property
    Public Property GLOBAL_ViewDiscount() As Boolean
        Get
            Return iGlobal_ViewDiscount
        End Get
        Set(ByVal Value As Boolean)
            iGlobal_ViewDiscount = Value
        End Set
    End Property

    Public Property GLOBAL_ViewInvoices() As Boolean
        Get
            Return iGlobal_ViewInvoices
        End Get
        Set(ByVal Value As Boolean)
            iGlobal_ViewInvoices = Value
        End Set
    End Property
    Public Property GLOBAL_ViewMechanicItemDetails() As Boolean
        Get
            Return iGlobal_ViewMechanicItemDetails
        End Get
        Set(ByVal Value As Boolean)
            iGlobal_ViewMechanicItemDetails = Value
        End Set
    End Property
    Public Property GLOBAL_ViewOrders() As Boolean
        Get
            Return iGlobal_ViewOrders
        End Get
        Set(ByVal Value As Boolean)
            iGlobal_ViewOrders = Value
        End Set
    End Property
    Public Property GLOBAL_ViewSellInfo() As Boolean
        Get
            Return iGlobal_ViewSellInfo
        End Get
        Set(ByVal Value As Boolean)
            iGlobal_ViewSellInfo = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter accepts Nothing, after which callers receive Nothing instead of the eager
    ''' default.
    ''' </summary>
    Public Property StockView As StockViewSetting
        Get
            Return iStockView
        End Get
        Set(value As StockViewSetting)
            iStockView = value
        End Set
    End Property

    Public Property InfoSection_BonusSystem() As Boolean
        Get
            Return iInfoSection_BonusSystem
        End Get
        Set(ByVal Value As Boolean)
            iInfoSection_BonusSystem = Value
        End Set
    End Property
    Public Property InfoSection_Orders_AllowExport_XML() As Boolean
        Get
            Return iInfoSection_Orders_AllowExport_XML
        End Get
        Set(ByVal Value As Boolean)
            iInfoSection_Orders_AllowExport_XML = Value
        End Set
    End Property
    Public Property InfoSection_Orders_AllowExport_PDF() As Boolean
        Get
            Return iInfoSection_Orders_AllowExport_PDF
        End Get
        Set(ByVal Value As Boolean)
            iInfoSection_Orders_AllowExport_PDF = Value
        End Set
    End Property
    Public Property InfoSection_Invoices_AllowExport_XML() As Boolean
        Get
            Return iInfoSection_Invoices_AllowExport_XML
        End Get
        Set(ByVal Value As Boolean)
            iInfoSection_Invoices_AllowExport_XML = Value
        End Set
    End Property
    Public Property InfoSection_Invoices_AllowExport_PDF() As Boolean
        Get
            Return iInfoSection_Invoices_AllowExport_PDF
        End Get
        Set(ByVal Value As Boolean)
            iInfoSection_Invoices_AllowExport_PDF = Value
        End Set
    End Property
    Public Property InfoSection_Invoices_AllowExport_APM() As Boolean
        Get
            Return iInfoSection_Invoices_AllowExport_APM
        End Get
        Set(ByVal Value As Boolean)
            iInfoSection_Invoices_AllowExport_APM = Value
        End Set
    End Property

    ''' <summary>
    ''' Returned untrimmed, unlike the login, sender and password properties below.
    ''' </summary>
    Public Property SMTPServer() As String
        Get
            Return iSMTPServer
        End Get
        Set(ByVal Value As String)
            iSMTPServer = Value
        End Set
    End Property

    ''' <summary>
    ''' Trimmed on read; storing Nothing makes the getter throw.
    ''' </summary>
    Public Property SMTPServerLogin() As String
        Get
            Return iSMTPServerLogin.Trim
        End Get
        Set(ByVal Value As String)
            iSMTPServerLogin = Value
        End Set
    End Property
    ''' <summary>
    ''' Trimmed on read, so stored surrounding spaces never reach callers.
    ''' </summary>
    Public Property SMTPServerMailFrom() As String
        Get
            Return iSMTPServerMailFrom.Trim
        End Get
        Set(ByVal Value As String)
            iSMTPServerMailFrom = Value
        End Set
    End Property

    ''' <summary>
    ''' Trimmed on read, so a password that legitimately ends with spaces loses them.
    ''' </summary>
    Public Property SMTPServerPass() As String
        Get
            Return iSMTPServerPass.Trim
        End Get
        Set(ByVal Value As String)
            iSMTPServerPass = Value
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted, with 0 as the initial value.
    ''' </summary>
    Public Property SMTPServerPort() As Integer
        Get
            Return iSMTPServerPort
        End Get
        Set(ByVal Value As Integer)
            iSMTPServerPort = Value
        End Set
    End Property

    Public Property SMTPUseSSL() As Boolean
        Get
            Return iSMTPUseSSL
        End Get
        Set(ByVal Value As Boolean)
            iSMTPUseSSL = Value
        End Set
    End Property


    '****************************************TecDoc
    Public Property TecDocCountry() As String
        Get
            Return iTecDocCountry.Trim
        End Get
        Set(ByVal Value As String)
            iTecDocCountry = Value
        End Set
    End Property

    Public Property TecDocCountryGroup() As String
        Get
            Return iTecDocCountryGroup.Trim
        End Get
        Set(ByVal Value As String)
            iTecDocCountryGroup = Value
        End Set
    End Property

    Public Property TecDocLang() As String
        Get
            Return iTecDocLang.Trim
        End Get
        Set(ByVal Value As String)
            iTecDocLang = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns "-1" until set, because the backing field is initialised from the integer -1.
    ''' </summary>
    Public Property TecDocProvider() As String
        Get
            Return iTecDocProvider.Trim
        End Get
        Set(ByVal Value As String)
            iTecDocProvider = Value
        End Set
    End Property

    Public Property UseTecDoc() As Boolean
        Get
            Return iUseTecDoc
        End Get
        Set(ByVal Value As Boolean)
            iUseTecDoc = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns iPageAfterLogin, initially WelcomePage.
    ''' </summary>
    Public Property PageAfterLogin() As WebKatalogShowAfterLogin
        Get
            Return iPageAfterLogin
        End Get
        Set(ByVal Value As WebKatalogShowAfterLogin)
            iPageAfterLogin = Value
        End Set
    End Property

    Public Property LoginPageShowRegistrationButton() As Boolean
        Get
            Return iLoginPageShowRegistrationButton
        End Get
        Set(ByVal Value As Boolean)
            iLoginPageShowRegistrationButton = Value
        End Set
    End Property

    Public Property LoginPageShowLostPwdButton() As Boolean
        Get
            Return iLoginPageShowLostPwdButton
        End Get
        Set(ByVal Value As Boolean)
            iLoginPageShowLostPwdButton = Value
        End Set
    End Property
    Public Property LoginPageShowFreeLoginButton() As Boolean
        Get
            Return iLoginPageShowFreeLoginButton
        End Get
        Set(ByVal Value As Boolean)
            iLoginPageShowFreeLoginButton = Value
        End Set
    End Property
    ''' <summary>
    ''' Replacing the object through the setter discards the eagerly created instance.
    ''' </summary>
    Public Property DenniSleva As RALMETECSetting.DenniSleva
        Get
            Return iDenniSleva
        End Get
        Set(value As RALMETECSetting.DenniSleva)
            iDenniSleva = value
        End Set
    End Property

#Region "Limit of search request"
    ''' <summary>
    ''' Only stores the flag; the class itself never checks it against request counts.
    ''' </summary>
    Public Property SearchRequestLimited() As Boolean
        Get
            Return iSearchRequestLimited
        End Get
        Set(ByVal Value As Boolean)
            iSearchRequestLimited = Value
        End Set
    End Property
    Public Property SearchRequestLimitPermanentBlock() As Boolean
        Get
            Return iSearchRequestLimitPermanentBlock
        End Get
        Set(ByVal Value As Boolean)
            iSearchRequestLimitPermanentBlock = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 30, and any Integer is accepted, including 0 or negatives.
    ''' </summary>
    Public Property SearchRequestLimitPerDay() As Integer
        Get
            Return iSearchRequestLimitPerDay
        End Get
        Set(ByVal Value As Integer)
            iSearchRequestLimitPerDay = Value
        End Set
    End Property
#End Region

#Region "Adresa a organizace"
    ''' <summary>
    ''' Backed by iAdresaSidla, which is created eagerly; the other two Adresa fields are not used
    ''' by this property.
    ''' </summary>
    Public Property AdresaSidla() As Adresa
        Get
            Return iAdresaSidla
        End Get
        Set(ByVal Value As Adresa)
            iAdresaSidla = Value
        End Set
    End Property
#End Region

#Region "Images"
    ''' <summary>
    ''' Trimmed on read, and the setter stores the raw text.
    ''' </summary>
    Public Property ImagesPath() As String
        Get
            Return iImagesPath.Trim
        End Get
        Set(ByVal Value As String)
            iImagesPath = Value
        End Set
    End Property
    Public Property ProviderEmailSend() As Boolean
        Get
            Return iProviderEmailSend
        End Get
        Set(ByVal Value As Boolean)
            iProviderEmailSend = Value
        End Set
    End Property
    ''' <summary>
    ''' These three auto-properties have no initializer, so they start as Nothing rather than empty
    ''' strings.
    ''' </summary>
    Public Property ClaimFormEmail() As String
    Public Property ReturnFormEmail() As String
    Public Property EmailError() As String

    ''' <summary>
    ''' Default False; it is independent of ProviderEmailSend.
    ''' </summary>
    Public Property ProviderEmailSendByBranch() As Boolean = False
    ''' <summary>
    ''' Trimmed on read, unlike ProviderErrorEmail.
    ''' </summary>
    Public Property ProviderEmail() As String
        Get
            Return iProviderEmail.Trim
        End Get
        Set(ByVal Value As String)
            iProviderEmail = Value
        End Set
    End Property


    ''' <summary>
    ''' Initially the instance built in the field initializer, with only CZ enabled; the setter
    ''' accepts Nothing.
    ''' </summary>
    Public Property LocalizationSetting As LanguagesSetting
        Get
            Return iLocalizationSetting
        End Get
        Set(value As LanguagesSetting)
            iLocalizationSetting = value
        End Set
    End Property

    ''' <summary>
    ''' Returned untrimmed, unlike ProviderEmail.
    ''' </summary>
    Public Property ProviderErrorEmail() As String
        Get
            Return iProviderErrorEmail
        End Get
        Set(ByVal Value As String)
            iProviderErrorEmail = Value
        End Set
    End Property

    Public Property AllowStockChangeBeforeOrder() As Boolean
        Get
            Return iAllowStockChangeBeforeOrder
        End Get
        Set(ByVal Value As Boolean)
            iAllowStockChangeBeforeOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted; -1 is the initial value.
    ''' </summary>
    Public Property DefaultTransportID() As Integer
        Get
            Return iDefaultTransportID
        End Get
        Set(ByVal Value As Integer)
            iDefaultTransportID = Value
        End Set
    End Property

    Public Property DefaultViewAllManu() As Boolean
        Get
            Return iDefaultViewAllManu
        End Get
        Set(ByVal Value As Boolean)
            iDefaultViewAllManu = Value
        End Set
    End Property

    Public Property DefaultSearchType() As Ecommerce.SearchModeNumbers
        Get
            Return iDefaultSearchType
        End Get
        Set(ByVal Value As Ecommerce.SearchModeNumbers)
            iDefaultSearchType = Value
        End Set
    End Property

    ''' <summary>
    ''' Default StartsWith; the setter accepts any member without validation.
    ''' </summary>
    Public Property DefaultSearchTextPosition() As Enums.SearchModeTextPosition
        Get
            Return iDefaultSearchTextPosition
        End Get
        Set(ByVal Value As Enums.SearchModeTextPosition)
            iDefaultSearchTextPosition = Value
        End Set
    End Property

    Public Property CustomTextOnOrder() As String
        Get
            Return iCustomTextOnOrder
        End Get
        Set(ByVal Value As String)
            iCustomTextOnOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter narrows input to DontShowStockBalance, Top5, Top10 or ShowStockBalance.
    ''' </summary>
    Public Property ShowStockToNotLoggedUsers() As Ecommerce.StockViewTypes
        Get
            Return iShowStockToNotLoggedUsers
        End Get
        Set(ByVal Value As Ecommerce.StockViewTypes)
            ' Any other member is replaced with DontShowStockBalance before storing, so setting,
            ' for example, a value outside those four and reading it back returns
            ' DontShowStockBalance.
            If Value <> Ecommerce.StockViewTypes.DontShowStockBalance And Not Value = Ecommerce.StockViewTypes.Top5 And Not Value = Ecommerce.StockViewTypes.Top10 And Not Value = Ecommerce.StockViewTypes.ShowStockBalance Then Value = Ecommerce.StockViewTypes.DontShowStockBalance
            iShowStockToNotLoggedUsers = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, so guests may buy unless this is turned off.
    ''' </summary>
    Public Property AllowBuyToNotLoggedUsers() As Boolean
        Get
            Return iAllowBuyToNotLoggedUsers
        End Get
        Set(ByVal Value As Boolean)
            iAllowBuyToNotLoggedUsers = Value
        End Set
    End Property

    Public Property TecDocDefaultLanguages() As String
        Get
            Return iTecDocDefaultLanguages
        End Get
        Set(ByVal Value As String)
            iTecDocDefaultLanguages = Value
        End Set
    End Property

    Public Property ExpandMarks() As Boolean
        Get
            Return iExpandMarks
        End Get
        Set(ByVal Value As Boolean)
            iExpandMarks = Value
        End Set
    End Property

    Public Property ShowOrderPwd() As Boolean
        Get
            Return iShowOrderPwd
        End Get
        Set(ByVal Value As Boolean)
            iShowOrderPwd = Value
        End Set
    End Property

    ''' <summary>
    ''' Converts the Object field to Boolean on read and boxes the Boolean on write.
    ''' </summary>
    Public Property OrderConfirmTradingTerms() As Boolean
        Get
            Return _OrderConfirmTradingTerms
        End Get
        Set(ByVal Value As Boolean)
            _OrderConfirmTradingTerms = Value
        End Set
    End Property

    ''' <summary>
    ''' Same Object-backed conversion as OrderConfirmTradingTerms, with True as the initial value.
    ''' </summary>
    Public Property OrderDeliveryAddressEnabled() As Boolean
        Get
            Return _OrderDeliveryAddressEnabled
        End Get
        Set(ByVal Value As Boolean)
            _OrderDeliveryAddressEnabled = Value
        End Set
    End Property

    Public Property OrderNotAvailableItems() As Boolean
        Get
            Return _OrderNotAvailableItems
        End Get
        Set(ByVal Value As Boolean)
            _OrderNotAvailableItems = Value
        End Set
    End Property

    ''' <summary>
    ''' Object-backed Boolean; the partner ID below is a separate Object-backed Integer.
    ''' </summary>
    Public Property ApsiViceDodavatelu() As Boolean
        Get
            Return _ApsiViceDodavatelu
        End Get
        Set(ByVal Value As Boolean)
            _ApsiViceDodavatelu = Value
        End Set
    End Property

    ''' <summary>
    ''' Converts the Object field to Integer on read; -1 until set.
    ''' </summary>
    Public Property ApsiViceDodavateluPartner() As Integer
        Get
            Return _ApsiViceDodavateluPartner
        End Get
        Set(ByVal Value As Integer)
            _ApsiViceDodavateluPartner = Value
        End Set
    End Property

    ''' <summary>
    ''' Each CatalogDescription property returns its text unchanged, with an empty string as
    ''' default.
    ''' </summary>
    Public Property CatalogDescriptionTecDoc() As String
        Get
            Return _CatalogDescriptionTecDoc
        End Get
        Set(ByVal Value As String)
            _CatalogDescriptionTecDoc = Value
        End Set
    End Property

    Public Property CatalogDescriptionAci() As String
        Get
            Return _CatalogDescriptionAci
        End Get
        Set(ByVal Value As String)
            _CatalogDescriptionAci = Value
        End Set
    End Property

    Public Property CatalogDescriptionElectro() As String
        Get
            Return _CatalogDescriptionElectro
        End Get
        Set(ByVal Value As String)
            _CatalogDescriptionElectro = Value
        End Set
    End Property

    Public Property CatalogDescriptionCarBody() As String
        Get
            Return _CatalogDescriptionCarBody
        End Get
        Set(ByVal Value As String)
            _CatalogDescriptionCarBody = Value
        End Set
    End Property

    Public Property CatalogDescriptionDirect() As String
        Get
            Return _CatalogDescriptionDirect
        End Get
        Set(ByVal Value As String)
            _CatalogDescriptionDirect = Value
        End Set
    End Property

    Public Property CatalogDescriptionUni() As String
        Get
            Return _CatalogDescriptionUni
        End Get
        Set(ByVal Value As String)
            _CatalogDescriptionUni = Value
        End Set
    End Property

    Public Property CatalogDescriptionService() As String
        Get
            Return _CatalogDescriptionService
        End Get
        Set(ByVal Value As String)
            _CatalogDescriptionService = Value
        End Set
    End Property

    ''' <summary>
    ''' Serializable per-language switch table. Each language has an enabled flag and an associated
    ''' TecDoc language, plus a default UI language, a default TecDoc language and whether the user
    ''' may change language. The first eleven languages are plain fields set by the full
    ''' constructor, seven more use private auto-properties, and the last five use get/set method
    ''' pairs.
    ''' </summary>
    <Serializable>
    Public Class LanguagesSetting
        ''' <summary>
        ''' Both defaults start as cs, and the constructor used by GlobalSettingClass overwrites
        ''' them.
        ''' </summary>
        Private iLocalizationDefaultLanguage As Ixleza.ElvaLia.Culture.Languages = Ixleza.ElvaLia.Culture.Languages.cs
        Private iLocalizationDefaultTecDocLanguage As Ixleza.ElvaLia.Culture.Languages = Ixleza.ElvaLia.Culture.Languages.cs
        Private iCZ As Boolean = False
        Private iCZ_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.cs
        Private iPL As Boolean = False
        Private iPL_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.pl
        Private iEN As Boolean = False
        Private iEN_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.en
        Private iDE As Boolean = False
        Private iDE_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.de
        Private iSK As Boolean = False
        ''' <summary>
        ''' SK maps to cs by default, matching the value passed by GlobalSettingClass.
        ''' </summary>
        Private iSK_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.cs
        Private iNL As Boolean = False
        Private iNL_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.nl
        Private iHU As Boolean = False
        Private iHU_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.hu
        Private iRU As Boolean = False
        Private iRU_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.ru
        Private iEE As Boolean = False
        Private iEE_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.et
        Private iLV As Boolean = False
        Private iLV_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.lv
        Private iLT As Boolean = False
        Private iLT_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.lt
        ''' <summary>
        ''' Starts False; the constructor and the UserCanChange property can change it.
        ''' </summary>
        Private iUserCanChange As Boolean = False

        ''' <summary>
        ''' Keeps every field initializer: all languages disabled, defaults set to cs, and each
        ''' TecDoc mapping at its initial value.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Assigns the defaults and the first eleven language pairs in declaration order. The later
        ''' languages (AR through TR and UA through AT) are not parameters and keep their defaults:
        ''' False and the enum's zero value.
        ''' </summary>
        Public Sub New(ByVal lang As Ixleza.ElvaLia.Culture.Languages,
                       ByVal tdlang As Enums.TecDocLanguages,
                       ByVal canChange As Boolean,
                       ByVal CZ As Boolean, ByVal CZ_TD As Enums.TecDocLanguages,
                       ByVal PL As Boolean, ByVal PL_TD As Enums.TecDocLanguages,
                       ByVal EN As Boolean, ByVal EN_TD As Enums.TecDocLanguages,
                       ByVal DE As Boolean, ByVal DE_TD As Enums.TecDocLanguages,
                       ByVal SK As Boolean, ByVal SK_TD As Enums.TecDocLanguages,
                       ByVal NL As Boolean, ByVal NL_TD As Enums.TecDocLanguages,
                       ByVal HU As Boolean, ByVal HU_TD As Enums.TecDocLanguages,
                       ByVal RU As Boolean, ByVal RU_TD As Enums.TecDocLanguages,
                       ByVal EE As Boolean, ByVal EE_TD As Enums.TecDocLanguages,
                       ByVal LV As Boolean, ByVal LV_TD As Enums.TecDocLanguages,
                       ByVal LT As Boolean, ByVal LT_TD As Enums.TecDocLanguages)
            iLocalizationDefaultLanguage = lang
            iLocalizationDefaultTecDocLanguage = tdlang
            iUserCanChange = canChange

            iCZ = CZ
            iCZ_TD = CZ_TD
            iPL = PL
            iPL_TD = PL_TD
            iEN = EN
            iEN_TD = EN_TD
            iDE = DE
            iDE_TD = DE_TD
            iSK = SK
            iSK_TD = SK_TD
            iNL = NL
            iNL_TD = NL_TD
            iHU = HU
            iHU_TD = HU_TD
            iRU = RU
            iRU_TD = RU_TD
            iEE = EE
            iEE_TD = EE_TD
            iLV = LV
            iLV_TD = LV_TD
            iLT = LT
            iLT_TD = LT_TD


        End Sub
        Public Property DefaultLanguage As Ixleza.ElvaLia.Culture.Languages
            Get
                Return iLocalizationDefaultLanguage
            End Get
            Set(value As Ixleza.ElvaLia.Culture.Languages)
                iLocalizationDefaultLanguage = value
            End Set
        End Property
        Public Property DefaultTecDocLanguage As Enums.TecDocLanguages
            Get
                Return iLocalizationDefaultTecDocLanguage
            End Get
            Set(value As Enums.TecDocLanguages)
                iLocalizationDefaultTecDocLanguage = value
            End Set
        End Property

        Public Property UserCanChange As Boolean
            Get
                Return iUserCanChange
            End Get
            Set(value As Boolean)
                iUserCanChange = value
            End Set
        End Property
        Public Property CZ As Boolean
            Get
                Return iCZ
            End Get
            Set(value As Boolean)
                iCZ = value
            End Set
        End Property
        Public Property CZ_TD As Enums.TecDocLanguages
            Get
                Return iCZ_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iCZ_TD = value
            End Set
        End Property
        Public Property PL As Boolean
            Get
                Return iPL
            End Get
            Set(value As Boolean)
                iPL = value
            End Set
        End Property
        Public Property PL_TD As Enums.TecDocLanguages
            Get
                Return iPL_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iPL_TD = value
            End Set
        End Property
        Public Property EN As Boolean
            Get
                Return iEN
            End Get
            Set(value As Boolean)
                iEN = value
            End Set
        End Property
        Public Property EN_TD As Enums.TecDocLanguages
            Get
                Return iEN_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iEN_TD = value
            End Set
        End Property

        Public Property DE As Boolean
            Get
                Return iDE
            End Get
            Set(value As Boolean)
                iDE = value
            End Set
        End Property
        Public Property DE_TD As Enums.TecDocLanguages
            Get
                Return iDE_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iDE_TD = value
            End Set
        End Property
        Public Property SK As Boolean
            Get
                Return iSK
            End Get
            Set(value As Boolean)
                iSK = value
            End Set
        End Property
        Public Property SK_TD As Enums.TecDocLanguages
            Get
                Return iSK_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iSK_TD = value
            End Set
        End Property
        Public Property NL As Boolean
            Get
                Return iNL
            End Get
            Set(value As Boolean)
                iNL = value
            End Set
        End Property
        Public Property NL_TD As Enums.TecDocLanguages
            Get
                Return iNL_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iNL_TD = value
            End Set
        End Property

        Public Property HU As Boolean
            Get
                Return iHU
            End Get
            Set(value As Boolean)
                iHU = value
            End Set
        End Property
        Public Property HU_TD As Enums.TecDocLanguages
            Get
                Return iHU_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iHU_TD = value
            End Set
        End Property
        Public Property RU As Boolean
            Get
                Return iRU
            End Get
            Set(value As Boolean)
                iRU = value
            End Set
        End Property
        Public Property RU_TD As Enums.TecDocLanguages
            Get
                Return iRU_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iRU_TD = value
            End Set
        End Property
        ''' <summary>
        ''' Exposed as ET but backed by the iEE fields; ET_TD reads iEE_TD in the same way.
        ''' </summary>
        Public Property ET As Boolean
            Get
                Return iEE
            End Get
            Set(value As Boolean)
                iEE = value
            End Set
        End Property
        Public Property ET_TD As Enums.TecDocLanguages
            Get
                Return iEE_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iEE_TD = value
            End Set
        End Property
        Public Property LV As Boolean
            Get
                Return iLV
            End Get
            Set(value As Boolean)
                iLV = value
            End Set
        End Property
        Public Property LV_TD As Enums.TecDocLanguages
            Get
                Return iLV_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iLV_TD = value
            End Set
        End Property
        Public Property LT As Boolean
            Get
                Return iLT
            End Get
            Set(value As Boolean)
                iLT = value
            End Set
        End Property
        Public Property LT_TD As Enums.TecDocLanguages
            Get
                Return iLT_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iLT_TD = value
            End Set
        End Property

        ''' <summary>
        ''' AR and the next six languages use private auto-properties as backing. Their backing
        ''' fields are serialized like ordinary fields and start as False with the enum's zero
        ''' value.
        ''' </summary>
        Public Property AR As Boolean
            Get
                Return iAR
            End Get
            Set(value As Boolean)
                iAR = value
            End Set
        End Property
        Public Property AR_TD As Enums.TecDocLanguages
            Get
                Return iAR_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iAR_TD = value
            End Set
        End Property
        ''' <summary>
        ''' Private auto-properties serving as storage for AR and AR_TD; no constructor parameter
        ''' sets them.
        ''' </summary>
        Private Property iAR As Boolean
        Private Property iAR_TD As Enums.TecDocLanguages

        Public Property FR As Boolean
            Get
                Return iFR
            End Get
            Set(value As Boolean)
                iFR = value
            End Set
        End Property
        Public Property FR_TD As Enums.TecDocLanguages
            Get
                Return iFR_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iFR_TD = value
            End Set
        End Property
        ''' <summary>
        ''' Storage for FR and FR_TD, left at their defaults by both constructors.
        ''' </summary>
        Private Property iFR As Boolean
        Private Property iFR_TD As Enums.TecDocLanguages
        Public Property IT As Boolean
            Get
                Return iIT
            End Get
            Set(value As Boolean)
                iIT = value
            End Set
        End Property
        Public Property IT_TD As Enums.TecDocLanguages
            Get
                Return iIT_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iIT_TD = value
            End Set
        End Property
        ''' <summary>
        ''' Storage for IT and IT_TD, with the same default rule.
        ''' </summary>
        Private Property iIT As Boolean
        Private Property iIT_TD As Enums.TecDocLanguages
        Public Property PT As Boolean
            Get
                Return iPT
            End Get
            Set(value As Boolean)
                iPT = value
            End Set
        End Property
        Public Property PT_TD As Enums.TecDocLanguages
            Get
                Return iPT_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iPT_TD = value
            End Set
        End Property
        ''' <summary>
        ''' Storage for PT and PT_TD, with the same default rule.
        ''' </summary>
        Private Property iPT As Boolean
        Private Property iPT_TD As Enums.TecDocLanguages
        Public Property RO As Boolean
            Get
                Return iRO
            End Get
            Set(value As Boolean)
                iRO = value
            End Set
        End Property
        Public Property RO_TD As Enums.TecDocLanguages
            Get
                Return iRO_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iRO_TD = value
            End Set
        End Property
        ''' <summary>
        ''' Storage for RO and RO_TD, with the same default rule.
        ''' </summary>
        Private Property iRO As Boolean
        Private Property iRO_TD As Enums.TecDocLanguages

        Public Property ES As Boolean
            Get
                Return iES
            End Get
            Set(value As Boolean)
                iES = value
            End Set
        End Property
        Public Property ES_TD As Enums.TecDocLanguages
            Get
                Return iES_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iES_TD = value
            End Set
        End Property
        ''' <summary>
        ''' Storage for ES and ES_TD, with the same default rule.
        ''' </summary>
        Private Property iES As Boolean
        Private Property iES_TD As Enums.TecDocLanguages
        Public Property TR As Boolean
            Get
                Return iTR
            End Get
            Set(value As Boolean)
                iTR = value
            End Set
        End Property
        Public Property TR_TD As Enums.TecDocLanguages
            Get
                Return iTR_TD
            End Get
            Set(value As Enums.TecDocLanguages)
                iTR_TD = value
            End Set
        End Property
        ''' <summary>
        ''' Storage for TR and TR_TD, with the same default rule.
        ''' </summary>
        Private Property iTR As Boolean
        Private Property iTR_TD As Enums.TecDocLanguages

        ''' <summary>
        ''' UA and the following languages are exposed through get/set method pairs instead of
        ''' properties, so code that reads only public properties will not see them.
        ''' </summary>
        Private iUA As Boolean
        Private iUA_TD As Enums.TecDocLanguages

        ''' <summary>
        ''' Returns False until setUA runs.
        ''' </summary>
        Public Function getUA() As Boolean
            Return iUA
        End Function

        Public Sub setUA(ByVal value As Boolean)
            iUA = value
        End Sub

        ''' <summary>
        ''' Returns the enum's zero value until setUA_TD runs.
        ''' </summary>
        Public Function getUA_TD() As Enums.TecDocLanguages
            Return iUA_TD
        End Function

        Public Sub setUA_TD(ByVal UA_TD As Enums.TecDocLanguages)
            iUA_TD = UA_TD
        End Sub

        ''' <summary>
        ''' HR follows the UA pattern: a flag and a TecDoc language reached through method pairs.
        ''' </summary>
        Private iHR As Boolean
        Private iHR_TD As Enums.TecDocLanguages

        Public Function getHR() As Boolean
            Return iHR
        End Function

        Public Sub setHR(ByVal value As Boolean)
            iHR = value
        End Sub

        Public Function getHR_TD() As Enums.TecDocLanguages
            Return iHR_TD
        End Function

        Public Sub setHR_TD(ByVal HR_TD As Enums.TecDocLanguages)
            iHR_TD = HR_TD
        End Sub

        ''' <summary>
        ''' SR follows the same method-pair pattern.
        ''' </summary>
        Private iSR As Boolean
        Private iSR_TD As Enums.TecDocLanguages

        Public Function getSR() As Boolean
            Return iSR
        End Function

        Public Sub setSR(ByVal value As Boolean)
            iSR = value
        End Sub

        Public Function getSR_TD() As Enums.TecDocLanguages
            Return iSR_TD
        End Function

        Public Sub setSR_TD(ByVal SR_TD As Enums.TecDocLanguages)
            iSR_TD = SR_TD
        End Sub

        ''' <summary>
        ''' SI follows the same method-pair pattern.
        ''' </summary>
        Private iSI As Boolean
        Private iSI_TD As Enums.TecDocLanguages

        Public Function getSI() As Boolean
            Return iSI
        End Function

        Public Sub setSI(ByVal value As Boolean)
            iSI = value
        End Sub

        Public Function getSI_TD() As Enums.TecDocLanguages
            Return iSI_TD
        End Function

        Public Sub setSI_TD(ByVal SI_TD As Enums.TecDocLanguages)
            iSI_TD = SI_TD
        End Sub

        ''' <summary>
        ''' AT follows the same method-pair pattern, and no constructor sets it.
        ''' </summary>
        Private iAT As Boolean
        Private iAT_TD As Enums.TecDocLanguages

        Public Function getAT() As Boolean
            Return iAT
        End Function

        Public Sub setAT(ByVal value As Boolean)
            iAT = value
        End Sub

        Public Function getAT_TD() As Enums.TecDocLanguages
            Return iAT_TD
        End Function

        Public Sub setAT_TD(ByVal AT_TD As Enums.TecDocLanguages)
            iAT_TD = AT_TD
        End Sub
    End Class


#End Region
End Class
#End Region
