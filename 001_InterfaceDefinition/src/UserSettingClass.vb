' Holds one user's login data, roles, display options, currency values and keyed AuDaCon settings
' as a serializable object whose members only store and return values. The members fall into two
' groups: public auto-properties and property-wrapped private fields, which formatter-based
' serialization carries across a round-trip, and fields marked NonSerialized, reached through
' paired Get/Set methods, which a round-trip does not restore. No member calls another and no call
' order is required, so a new instance is usable at once with the initial values written beside
' each field. The only logic beyond storing values is the null guard in the USER_TecDocLanguages
' getter.
Imports Ixleza.ERP
Imports Ixleza.ERP.Ecommerce
Imports Ixleza.ERP.WebC.DataWeb.HttpProxy
Imports InterfaceDefinition.Enums

''' <summary>
''' The formatter serializers that honour this attribute write every field, including private fields
''' and the hidden backing fields of auto-properties, unless it is marked NonSerialized. Each such
''' field must hold Nothing or an object of a serializable type, or serialization throws. A new
''' field of a non-serializable type therefore needs NonSerialized, as the block further down uses.
''' </summary>
<Serializable()>
Public Class UserSettingClass

    ''' <summary>
    ''' These identifiers start at -1 rather than 0, so a caller can tell an instance that was never
    ''' assigned from one holding a real zero id. They are auto-properties, so they survive
    ''' serialization.
    ''' </summary>
    Public Property IDPartner As Integer = -1
    Public Property IDProvozovna As Integer = -1
    Public Property ProviderIDProvozovna As Integer = -1
    ''' <summary>
    ''' Stays Nothing until a caller assigns it, so readers must test for Nothing before using its
    ''' members.
    ''' </summary>
    Public Property ProviderProvozovna As ProviderProvozovna = Nothing
    Public Property IDService As Long = -1
    Public Property IDServiceUser As Long = -1
    ''' <summary>
    ''' Has no initializer, so Roles is Nothing on a new instance, not an empty list. Calling Add or
    ''' Contains on it before assignment throws a NullReferenceException.
    ''' </summary>
    Public Property Roles As List(Of String)
    Public Property ProviderIDSklad As Integer = -1
    Public Property ProviderIDStredisko As Integer = -1
    Public Property ProviderNazevStrediska As String = ""

    ''' <summary>
    ''' Private backing stores for the USER_ properties further down. Their setters copy the value
    ''' unchecked, so whatever the caller passes is kept as is.
    ''' </summary>
    Private iUSER_ViewDiscount As Boolean = False
    Private iUSER_ViewInvoices As Boolean = False
    Private iUSER_ViewOrders As Boolean = False

    Private iUSER_ViewSellInfo As Boolean = False

    Private iUSER_ViewMechanicItemDetails As Boolean = False
    ''' <summary>
    ''' The enum fields start at named members here, but anything the caller assigns replaces them
    ''' without a range check.
    ''' </summary>
    Private iUSER_ViewTypeStock As StockViewTypes = StockViewTypes.Calculated
    Private iUSER_ViewTypePrices As PriceViewTypes = PriceViewTypes.Client_Price
    Private iUSER_ViewPageSize As Integer = 25
    ''' <summary>
    ''' Neither field has an initializer, so iUSER_ViewTecDocOther starts False and
    ''' iUSER_TecDocLanguages starts Nothing. That Nothing is why the USER_TecDocLanguages getter
    ''' substitutes an empty string.
    ''' </summary>
    Private iUSER_ViewTecDocOther As Boolean
    Private iUSER_TecDocLanguages As String
    Private iUSER_ExpandMarks As Boolean = False
    Private iUSER_ViewItemType As Ixleza.ERP.Ecommerce.ItemViewTypes = Ixleza.ERP.Ecommerce.ItemViewTypes.TecDoc
    ''' <summary>
    ''' Without an initializer this enum property starts at the enum's zero value.
    ''' </summary>
    Public Property StockControlType As StockControlTypes
    ''' <summary>
    ''' Kept apart from iUSER_ViewItemType even though both start at TecDoc, so changing the item
    ''' view type leaves the substitutions view type as it was.
    ''' </summary>
    Private iUSER_ViewSubstitutionsType As Ixleza.ERP.Ecommerce.ItemViewTypes = Ixleza.ERP.Ecommerce.ItemViewTypes.TecDoc
    Private iInfoSection_BonusSystem As Boolean = False
    Private iLockDayDiscount As Boolean = False
    Private iViewGroupNumberOnElectro As Boolean = False
    Private iDefViewAllManu As Boolean = True
    Private iLogin As String = ""
    Private iPassword As String = ""
    Private iPassword2 As String = ""
    Private iNazevSidlo As String = ""
    Private iZaraditJako As String = ""
    Private iNazevProvozovna As String = ""
    Private iAdresaSidlo As String = ""
    Private iAdresaProvozovna As String = ""
    ''' <summary>
    ''' These currency and rate fields have no initializer and stay Nothing until their properties
    ''' are set, so callers must check before reading their members.
    ''' </summary>
    Private iDefaultCurrency As RALMETECCurrency.CurrencyInfo
    Private iPaymentCurrency As RALMETECCurrency.CurrencyInfo
    Private iExchangeRate As RALMETECCurrency.ExchnageRate
    ''' <summary>
    ''' The three search-limit values are only stored here. Nothing in this class counts requests or
    ''' applies the per-day figure of 30; that check belongs to whichever code reads these
    ''' properties.
    ''' </summary>
    Private iSearchRequestLimited As Boolean = False
    Private iSearchRequestLimitPermanentBlock As Boolean = False
    Private iSearchRequestLimitPerDay As Integer = 30
    Private iLocalizationLanguage As Ixleza.ElvaLia.Culture.Languages = Ixleza.ElvaLia.Culture.Languages.CS
    Private iSupervisorMode As Boolean = False
    ''' <summary>
    ''' AdminMode starts at 0 while AdminFili starts at -1. Each is changed only through its own
    ''' property.
    ''' </summary>
    Private iAdminMode As Integer = 0
    Private iAdminFili As Integer = -1
    Private iAdminName As String = ""
    Private iAdminSigniture As String = ""
    Private iAuDaConLicenceNumber As String = ""
    Private iAuDaConLicenceHash As String = ""
    Private iAuDaConLicenced As Boolean = False
    Private iAuDaConCatalogManufacturer As Integer = 37
    Private iAuDaConCatalogModel As Integer = 2034
    Private iAuDaConCatalogEngine As Integer = 10486
    Private iApplBlockProduct As Boolean = False
    Private iOrderConfirmTradingTerms As Boolean = True
    ''' <summary>
    ''' An auto-property, so its value is written and restored with the rest of the serialized
    ''' state.
    ''' </summary>
    Public Property OrderNotAllowed As Boolean = False
    Private iApsiViceDodavatelu As Boolean = False
    Private iApsiViceDodavateluSelectedPartner As Int32 = -1
    ''' <summary>
    ''' Each of these Boolean? properties has three states, and Nothing is the starting one. In VB
    ''' an If on a Boolean? that holds Nothing takes the False branch. A caller that must tell "not
    ''' set" apart from False has to test HasValue, or use GetValueOrDefault with its own fallback.
    ''' </summary>
    Public Property ShowTecDocParams As Boolean? = Nothing
    Public Property ShowTecDocMarks As Boolean? = Nothing
    Public Property Basket_ShowAddItem As Boolean? = Nothing
    Public Property Basket_ShowImportItems As Boolean? = Nothing
    Public Property Order_ShowOrderType As Boolean? = Nothing
    Public Property Order_ShowNotOnStock As Boolean? = Nothing
    Public Property Order_ShowStock As Boolean? = Nothing
    Public Property Order_ShowDelivery As Boolean? = Nothing
    ''' <summary>
    ''' The two credit amounts are stored independently as Doubles. Setting one does not recompute
    ''' the other, so callers must keep the with-VAT and without-VAT figures consistent themselves.
    ''' </summary>
    Public Property CreditEnabled As Boolean = False
    Public Property CreditWithVat As Double = 0
    Public Property CreditWithoutVat As Double = 0
    Public Property IDDoprava As Integer = -1
    ''' <summary>
    ''' The initializer runs for each new instance, so every user object gets its own list rather
    ''' than a shared one.
    ''' </summary>
    Public Property DeliveryTimes2Customer As RALMETEC.DeliveryTimes2CustomerList = New RALMETEC.DeliveryTimes2CustomerList
    Public Property BannerCategory As Integer = -1
    Public Property Additional_Margin As Double = 0
    ''' <summary>
    ''' A plain private field with no NonSerialized mark, so it is serialized. It is exposed only
    ''' through getSwitchMarginPrice and setSwitchMarginPrice.
    ''' </summary>
    Private SwitchMarginPrice As Boolean = False
    Public Property ShowTypePriceVat As Integer = 0
    Public Property SettingPriceFilter As Integer = 0
    Private iWebRegistration As Boolean = False
    ''' <summary>
    ''' Fields from here on are skipped by the formatter, and deserialization does not run the
    ''' constructor or field initializers. After a round-trip each one holds its type's default, not
    ''' the value written beside it. For example, settingGridItemsDetail reads 0 instead of 5, _hub
    ''' reads 0 instead of -1, _SendOrderEmail reads False instead of True, and _loginName reads
    ''' Nothing instead of String.Empty.
    ''' </summary>
    <NonSerialized()>
    Private _loginName As String = String.Empty
    <NonSerialized()>
    Private settingGridItemsDetail As Int32 = 5
    <NonSerialized()>
    Private settingGridItemsList As Int32 = 10
    <NonSerialized()>
    Private settingGridItemsTiles As Int32 = 6
    <NonSerialized()>
    Private boxDirectSearchTitleSystem As String = ""
    <NonSerialized()>
    Private boxHistoryExpand As Boolean = True
    <NonSerialized()>
    Private boxTopItemExpand As Boolean = True
    <NonSerialized()>
    Private eshopDefaultSettingPriceFilter As Int32 = 0
    <NonSerialized()>
    Private tecDocConstGrpVertical As Boolean = False
    <NonSerialized()>
    Private boxCreditExpand As Boolean = True
    <NonSerialized()>
    Private boxCallbackExpand As Boolean = True
    <NonSerialized()>
    Private boxCustomLinksExpand As Boolean = True
    <NonSerialized()>
    Private spzBoxTitle As String = ""
    <NonSerialized()>
    Private boxCatalogTypeTecDoc As String = ""
    <NonSerialized()>
    Private boxCatalogTypeLaximo As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAci As String = ""
    <NonSerialized()>
    Private boxCatalogTypeDorvonia As String = ""
    <NonSerialized()>
    Private boxCatalogTypeUniversal As String = ""
    <NonSerialized()>
    Private boxCatalogTypeGolemtech As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAciUni As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAciAircon As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAciExhaust As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAciCloth As String = ""
    <NonSerialized()>
    Private boxCatalogTypeDirectSearch As String = ""
    <NonSerialized()>
    Private tecDocDocArticleSelectorTip As String = ""
    <NonSerialized()>
    Private PellanexSklady As Integer() = New Integer(2) {}
    <NonSerialized()>
    Private APPLBLockLevel As Int32 = 0
    <NonSerialized()>
    Private _RememberLogin As Boolean = False
    <NonSerialized()>
    Private _CountryInfo As CountryInfo
    <NonSerialized()>
    Private _SelbenixProductSimpleBlock As Boolean = False
    <NonSerialized()>
    Private _orderAllowAfterCreditIsOver As Boolean = False
    <NonSerialized()>
    Private _SendOrderEmail As Boolean = True

    <NonSerialized()>
    Private _hub As Integer = -1
    <NonSerialized()>
    Private _centrumDistribuciNazev As String = String.Empty
    <NonSerialized()>
    Private _hubNazev As String = String.Empty
    <NonSerialized()>
    Private _centrumDistribuci As Integer = -1
    <NonSerialized()>
    Private _orderDocumentFaktura As Boolean = False
    <NonSerialized()>
    Private _orderDocumentFiskalny As Boolean = False
    <NonSerialized()>
    Private _orderDocumentWZ As Boolean = False
    ''' <summary>
    ''' Starts at OrderDocumentAppl.Invoice on a new instance. After a round-trip it holds the
    ''' enum's zero value instead, which need not be Invoice.
    ''' </summary>
    <NonSerialized()>
    Private _baseOrderDocument As Enums.OrderDocumentAppl = Enums.OrderDocumentAppl.Invoice
    ''' <summary>
    ''' No initializer, so it starts at 0 and returns to 0 after a round-trip.
    ''' </summary>
    <NonSerialized()>
    Private _warehouseStateInBasket As Integer
    <NonSerialized()>
    Private _OrderStockApa As Boolean = False
    <NonSerialized()>
    Private _segmentId As String = String.Empty
    <NonSerialized()>
    Private _transportId As String = String.Empty
    <NonSerialized()>
    Private _region As String = String.Empty
    ''' <summary>
    ''' Each Get/Set pair below is a plain pass-through to one field, with no validation or side
    ''' effects. Because they are methods rather than properties, tools that enumerate public
    ''' properties, such as XmlSerializer or data binding, do not see these values.
    ''' </summary>
    Function GetLoginName() As String
        Return _loginName
    End Function
    Sub SetLoginName(value As String)
        _loginName = value
    End Sub
    Function GetWarehouseStateInBasket() As Integer
        Return _warehouseStateInBasket
    End Function
    Sub SetWarehouseStateInBasket(value As Integer)
        _warehouseStateInBasket = value
    End Sub
    Function GetBoxHistoryExpand() As Boolean
        Return Me.boxHistoryExpand
    End Function
    Sub SetBoxHistoryExpand(value As Boolean)
        Me.boxHistoryExpand = value
    End Sub
    Function GetSettingGridItemsDetail() As Int32
        Return Me.settingGridItemsDetail
    End Function
    Sub SetSettingGridItemsDetail(value As Int32)
        Me.settingGridItemsDetail = value
    End Sub
    Function GetSettingGridItemsList() As Int32
        Return Me.settingGridItemsList
    End Function
    Sub SetSettingGridItemsList(value As Int32)
        Me.settingGridItemsList = value
    End Sub
    Function GetSettingGridItemsTiles() As Int32
        Return Me.settingGridItemsTiles
    End Function
    Sub SetSettingGridItemsTiles(value As Int32)
        Me.settingGridItemsTiles = value
    End Sub
    Function GetBoxDirectSearchTitleSystem() As String
        Return Me.boxDirectSearchTitleSystem
    End Function
    Sub SetBoxDirectSearchTitleSystem(value As String)
        Me.boxDirectSearchTitleSystem = value
    End Sub
    Function GetTecDocDocArticleSelectorTip() As String
        Return Me.tecDocDocArticleSelectorTip
    End Function
    Sub SetTecDocDocArticleSelectorTip(value As String)
        Me.tecDocDocArticleSelectorTip = value
    End Sub
    Function GetBoxTopItemExpand() As Boolean
        Return Me.boxTopItemExpand
    End Function
    Sub SetBoxTopItemExpand(value As Boolean)
        Me.boxTopItemExpand = value
    End Sub
    Function GetEshopDefaultSettingPriceFilter() As Int32
        Return Me.eshopDefaultSettingPriceFilter
    End Function
    Sub SetEshopDefaultSettingPriceFilter(value As Int32)
        Me.eshopDefaultSettingPriceFilter = value
    End Sub
    Function GetTecDocConstGrpVertical() As Boolean
        Return Me.tecDocConstGrpVertical
    End Function
    Sub SetTecDocConstGrpVertical(value As Boolean)
        Me.tecDocConstGrpVertical = value
    End Sub

    Function GetOrderDocumentFaktura() As Boolean
        Return Me._orderDocumentFaktura
    End Function

    Sub SetOrderDocumentFaktura(value As Boolean)
        Me._orderDocumentFaktura = value
    End Sub

    Function GetBoxCustomLinksExpand() As Boolean
        Return Me.boxCustomLinksExpand
    End Function
    Sub SetBoxCustomLinksExpand(value As Boolean)
        Me.boxCustomLinksExpand = value
    End Sub

    Function GetBoxCallbackExpand() As Boolean
        Return Me.boxCallbackExpand
    End Function
    Sub SetBoxCallbackExpand(value As Boolean)
        Me.boxCallbackExpand = value
    End Sub

    Function GetSpzBoxTitle() As String
        Return Me.spzBoxTitle
    End Function
    Sub SetSpzBoxTitle(value As String)
        Me.spzBoxTitle = value
    End Sub

    Function GetBoxCatalogTypeTecDoc() As String
        Return Me.boxCatalogTypeTecDoc
    End Function
    Sub SetBoxCatalogTypeTecDoc(value As String)
        Me.boxCatalogTypeTecDoc = value
    End Sub
    Function GetBoxCatalogTypeLaximo() As String
        Return Me.boxCatalogTypeLaximo
    End Function
    Sub SetBoxCatalogTypeLaximo(value As String)
        Me.boxCatalogTypeLaximo = value
    End Sub
    Function GetBoxCatalogTypeAci() As String
        Return Me.boxCatalogTypeAci
    End Function
    Sub SetBoxCatalogTypeAci(value As String)
        Me.boxCatalogTypeAci = value
    End Sub

    Function GetBoxCatalogTypeDorvonia() As String
        Return Me.boxCatalogTypeDorvonia
    End Function
    Sub SetBoxCatalogTypeDorvonia(value As String)
        Me.boxCatalogTypeDorvonia = value
    End Sub

    Function GetBoxCatalogTypeUniversal() As String
        Return Me.boxCatalogTypeUniversal
    End Function
    Sub SetBoxCatalogTypeUniversal(value As String)
        Me.boxCatalogTypeUniversal = value
    End Sub

    Function GetBoxCatalogTypeGolemtech() As String
        Return Me.boxCatalogTypeGolemtech
    End Function
    Sub SetBoxCatalogTypeGolemtech(ByVal value As String)
        Me.boxCatalogTypeGolemtech = value
    End Sub
    Function GetBoxCatalogTypeAciUni() As String
        Return Me.boxCatalogTypeAciUni
    End Function
    Sub SetBoxCatalogTypeAciUni(value As String)
        Me.boxCatalogTypeAciUni = value
    End Sub

    Function GetBoxCatalogTypeAciAircon() As String
        Return Me.boxCatalogTypeAciAircon
    End Function
    Sub SetBoxCatalogTypeAciAircon(value As String)
        Me.boxCatalogTypeAciAircon = value
    End Sub

    Function GetBoxCatalogTypeAciExhaust() As String
        Return Me.boxCatalogTypeAciExhaust
    End Function

    Sub SetBoxCatalogTypeAciExhaust(value As String)
        Me.boxCatalogTypeAciExhaust = value
    End Sub

    Function GetBoxCatalogTypeAciCloth() As String
        Return Me.boxCatalogTypeAciCloth
    End Function

    Sub SetBoxCatalogTypeAciCloth(value As String)
        Me.boxCatalogTypeAciCloth = value
    End Sub

    Function GetBoxCatalogTypeDirectSearch() As String
        Return Me.boxCatalogTypeDirectSearch
    End Function

    Sub SetBoxCatalogTypeDirectSearch(ByVal value As String)
        Me.boxCatalogTypeDirectSearch = value
    End Sub

    Function GetBoxCreditExpand() As Boolean
        Return Me.boxCreditExpand
    End Function

    Sub SetBoxCreditExpand(value As Boolean)
        Me.boxCreditExpand = value
    End Sub

    Function GetOrderDocumentFiskalny() As Boolean
        Return Me._orderDocumentFiskalny
    End Function
    Sub SetOrderDocumentFiskalny(value As Boolean)
        Me._orderDocumentFiskalny = value
    End Sub
    Function GetSegmentId() As String
        Return Me._segmentId
    End Function
    Sub SetSegmentId(value As String)
        Me._segmentId = value
    End Sub
    Sub SetRegion(value As String)
        Me._region = value
    End Sub
    Function GetRegion() As String
        Return Me._region
    End Function
    Function GetTransportId() As String
        Return Me._transportId
    End Function
    Sub SetTransportId(value As String)
        Me._transportId = value
    End Sub
    Function GetOrderDocumentWZ() As Boolean
        Return Me._orderDocumentWZ
    End Function
    Sub SetOrderDocumentWZ(value As Boolean)
        Me._orderDocumentWZ = value
    End Sub


    Function GetBaseOrderDocument() As Enums.OrderDocumentAppl
        Return Me._baseOrderDocument
    End Function
    Sub SetBaseOrderDocument(value As Enums.OrderDocumentAppl)
        Me._baseOrderDocument = value
    End Sub

    Function GetHub() As Integer
        Return Me._hub
    End Function
    Sub SetHub(value As Integer)
        Me._hub = value
    End Sub

    Function GetHubNazev() As String
        Return Me._hubNazev
    End Function
    Sub SetHubNazev(value As String)
        Me._hubNazev = value
    End Sub

    Function GetCentrumDistribuci() As Integer
        Return Me._centrumDistribuci
    End Function
    Sub SetCentrumDistribuci(value As Integer)
        Me._centrumDistribuci = value
    End Sub

    Function GetCentrumDistribuciNazev() As String
        Return Me._centrumDistribuciNazev
    End Function
    Sub SetCentrumDistribuciNazev(value As String)
        Me._centrumDistribuciNazev = value
    End Sub

    Function GetSendOrderEmail() As Boolean
        Return Me._SendOrderEmail
    End Function
    Sub SetSendOrderEmail(value As Boolean)
        Me._SendOrderEmail = value
    End Sub

    ''' <summary>
    ''' These lower-case accessors behave exactly like the capitalised Get/Set pairs; only their
    ''' names differ.
    ''' </summary>
    Function getSelbenixProductSimpleBlock() As Boolean
        Return Me._SelbenixProductSimpleBlock
    End Function
    Sub setSelbenixProductSimpleBlock(value As Boolean)
        Me._SelbenixProductSimpleBlock = value
    End Sub

    Function GetOrderAllowAfterCreditIsOver() As Boolean
        Return Me._orderAllowAfterCreditIsOver
    End Function
    Sub SetOrderAllowAfterCreditIsOver(value As Boolean)
        Me._orderAllowAfterCreditIsOver = value
    End Sub


    Function getCountryInfo() As CountryInfo
        Return Me._CountryInfo
    End Function
    Sub setCountryInfo(value As CountryInfo)
        Me._CountryInfo = value
    End Sub


    ''' <summary>
    ''' Unlike most neighbouring pairs, this one reads and writes iApplBlockProduct, a serialized
    ''' field, so its value survives a round-trip.
    ''' </summary>
    Function getApplBlockProduct() As Boolean
        Return Me.iApplBlockProduct
    End Function
    Sub setApplBlockProduct(value As Boolean)
        Me.iApplBlockProduct = value
    End Sub
    Function GetOrderStockApa() As Boolean
        Return Me._OrderStockApa
    End Function
    Sub SetOrderStockApa(value As Boolean)
        Me._OrderStockApa = value
    End Sub
    Function getRememberLogin() As Boolean
        Return Me._RememberLogin
    End Function
    Sub setRememberLogin(value As Boolean)
        Me._RememberLogin = value
    End Sub
    Function getAPPLBLockLevel() As Int32
        Return Me.APPLBLockLevel
    End Function
    Sub setAPPLBLockLevel(value As Int32)
        Me.APPLBLockLevel = value
    End Sub
    ''' <summary>
    ''' Returns the stored array itself, because arrays are reference types. A caller that changes
    ''' an element changes this object's array. setPellanexSklady likewise keeps the caller's array
    ''' and does not copy it.
    ''' </summary>
    Function getPellanexSklady() As Integer()
        Return Me.PellanexSklady
    End Function
    Sub setPellanexSklady(value As Integer())
        Me.PellanexSklady = value
    End Sub
    ''' <summary>
    ''' Backed by a serialized field, so the value is kept across a round-trip even though it is
    ''' reached through methods.
    ''' </summary>
    Function getSwitchMarginPrice() As Boolean
        Return Me.SwitchMarginPrice
    End Function
    Sub setSwitchMarginPrice(value As Boolean)
        Me.SwitchMarginPrice = value
    End Sub
    ''' <summary>
    ''' iWebRegistration has no NonSerialized mark, so this method-accessed flag is also carried
    ''' through serialization.
    ''' </summary>
    Function GetWebRegistration() As Boolean
        Return iWebRegistration
    End Function
    Sub SetWebRegistration(value As Boolean)
        iWebRegistration = value
    End Sub

    ''' <summary>
    ''' The properties from here on wrap the private i-prefixed fields declared above. Each setter
    ''' stores its argument unchecked and each getter returns it unchanged, except
    ''' USER_TecDocLanguages.
    ''' </summary>
    Property USER_ViewDiscount As Boolean
        Set(value As Boolean)
            iUSER_ViewDiscount = value
        End Set
        Get
            Return iUSER_ViewDiscount
        End Get
    End Property

    Property USER_ViewInvoices As Boolean
        Set(value As Boolean)
            iUSER_ViewInvoices = value
        End Set
        Get
            Return iUSER_ViewInvoices
        End Get
    End Property

    Property USER_ViewMechanicItemDetails As Boolean
        Set(value As Boolean)
            iUSER_ViewMechanicItemDetails = value
        End Set
        Get
            Return iUSER_ViewMechanicItemDetails
        End Get
    End Property

    Property USER_ViewOrders As Boolean
        Set(value As Boolean)
            iUSER_ViewOrders = value
        End Set
        Get
            Return iUSER_ViewOrders
        End Get
    End Property

    Property USER_ViewSellInfo As Boolean
        Set(value As Boolean)
            iUSER_ViewSellInfo = value
        End Set
        Get
            Return iUSER_ViewSellInfo
        End Get
    End Property

    Property InfoSection_BonusSystem As Boolean
        Set(value As Boolean)
            iInfoSection_BonusSystem = value
        End Set
        Get
            Return iInfoSection_BonusSystem
        End Get
    End Property

    Property USER_ViewTypeStock As StockViewTypes
        Set(value As StockViewTypes)
            iUSER_ViewTypeStock = value
        End Set
        Get
            Return iUSER_ViewTypeStock
        End Get
    End Property

    Property USER_ViewTypePrices As PriceViewTypes
        Set(value As PriceViewTypes)
            iUSER_ViewTypePrices = value
        End Set
        Get
            Return iUSER_ViewTypePrices
        End Get
    End Property

    Property USER_ViewTecDocOther As Boolean
        Set(value As Boolean)
            iUSER_ViewTecDocOther = value
        End Set
        Get
            Return iUSER_ViewTecDocOther
        End Get
    End Property

    Property USER_TecDocLanguages As String
        Set(value As String)
            iUSER_TecDocLanguages = value
        End Set
        Get
            ' IIf evaluates both arguments and returns an Object, which is then converted to
            ' String. If the stored value is Nothing, the getter returns "", otherwise the stored
            ' text, so callers never receive Nothing from this property. The setter still stores
            ' Nothing as given.
            Return iIf(iUSER_TecDocLanguages Is Nothing, "", iUSER_TecDocLanguages)
        End Get
    End Property

    Property USER_ExpandMarks As Boolean
        Set(value As Boolean)
            iUSER_ExpandMarks = value
        End Set
        Get
            Return iUSER_ExpandMarks
        End Get
    End Property

    Property USER_ViewPageSize As Integer
        Set(value As Integer)
            iUSER_ViewPageSize = value
        End Set
        Get
            Return iUSER_ViewPageSize
        End Get
    End Property

    Property USER_ViewItemType As Ixleza.ERP.Ecommerce.ItemViewTypes
        Set(value As Ixleza.ERP.Ecommerce.ItemViewTypes)
            iUSER_ViewItemType = value
        End Set
        Get
            Return iUSER_ViewItemType
        End Get
    End Property

    ''' <summary>
    ''' An auto-property with its own stored value, starting at ElectroProfi. It is independent of
    ''' USER_ViewItemType, so setting either one leaves the other unchanged.
    ''' </summary>
    Property USER_ViewItemTypeElectro As Ixleza.ERP.Ecommerce.ItemViewTypes = Ixleza.ERP.Ecommerce.ItemViewTypes.ElectroProfi

    Property USER_ViewSubstitutionsType As Ixleza.ERP.Ecommerce.ItemViewTypes
        Set(value As Ixleza.ERP.Ecommerce.ItemViewTypes)
            iUSER_ViewSubstitutionsType = value
        End Set
        Get
            Return iUSER_ViewSubstitutionsType
        End Get
    End Property

    Property Login As String
        Set(value As String)
            iLogin = value
        End Set
        Get
            Return iLogin
        End Get
    End Property

    ''' <summary>
    ''' Password and Password2 are stored as two independent strings. Nothing here compares them or
    ''' enforces that they match.
    ''' </summary>
    Property Password As String
        Set(value As String)
            iPassword = value
        End Set
        Get
            Return iPassword
        End Get
    End Property

    Property Password2 As String
        Set(value As String)
            iPassword2 = value
        End Set
        Get
            Return iPassword2
        End Get
    End Property

    Property NazevSidlo As String
        Set(value As String)
            iNazevSidlo = value
        End Set
        Get
            Return iNazevSidlo
        End Get
    End Property

    Property ZaraditJako As String
        Set(value As String)
            iZaraditJako = value
        End Set
        Get
            Return iZaraditJako
        End Get
    End Property

    Property NazevProvozovna As String
        Set(value As String)
            iNazevProvozovna = value
        End Set
        Get
            Return iNazevProvozovna
        End Get
    End Property

    Property AdresaSidlo As String
        Set(value As String)
            iAdresaSidlo = value
        End Set
        Get
            Return iAdresaSidlo
        End Get
    End Property

    Property AdresaProvozovna As String
        Set(value As String)
            iAdresaProvozovna = value
        End Set
        Get
            Return iAdresaProvozovna
        End Get
    End Property

    ''' <summary>
    ''' The getter returns iDefaultCurrency, which stays Nothing until this setter runs.
    ''' </summary>
    Property CurrencyDefault As RALMETECCurrency.CurrencyInfo
        Set(value As RALMETECCurrency.CurrencyInfo)
            iDefaultCurrency = value
        End Set
        Get
            Return iDefaultCurrency
        End Get
    End Property

    Property CurrencyOfPayment As RALMETECCurrency.CurrencyInfo
        Set(value As RALMETECCurrency.CurrencyInfo)
            iPaymentCurrency = value
        End Set
        Get
            Return iPaymentCurrency
        End Get
    End Property

    Property ExchangeRate As RALMETECCurrency.ExchnageRate
        Set(value As RALMETECCurrency.ExchnageRate)
            iExchangeRate = value
        End Set
        Get
            Return iExchangeRate
        End Get
    End Property

    Property DefViewAllManu As Boolean
        Set(value As Boolean)
            iDefViewAllManu = value
        End Set
        Get
            Return iDefViewAllManu
        End Get
    End Property

    Property SearchRequestLimited As Boolean
        Set(value As Boolean)
            iSearchRequestLimited = value
        End Set
        Get
            Return iSearchRequestLimited
        End Get
    End Property
    Property LockDayDiscount As Boolean
        Set(value As Boolean)
            iLockDayDiscount = value
        End Set
        Get
            Return iLockDayDiscount
        End Get
    End Property

    Property SearchRequestLimitPermanentBlock As Boolean
        Set(value As Boolean)
            iSearchRequestLimitPermanentBlock = value
        End Set
        Get
            Return iSearchRequestLimitPermanentBlock
        End Get
    End Property

    ''' <summary>
    ''' Starts at 30 and accepts any Integer, including zero or negative values, because the setter
    ''' does no range check.
    ''' </summary>
    Property SearchRequestLimitPerDay As Integer
        Set(value As Integer)
            iSearchRequestLimitPerDay = value
        End Set
        Get
            Return iSearchRequestLimitPerDay
        End Get
    End Property

    Property LocalizationLanguage As Ixleza.ElvaLia.Culture.Languages
        Set(value As Ixleza.ElvaLia.Culture.Languages)
            iLocalizationLanguage = value
        End Set
        Get
            Return iLocalizationLanguage
        End Get
    End Property

    Property ViewGroupNumberOnElectro As Boolean
        Set(value As Boolean)
            iViewGroupNumberOnElectro = value
        End Set
        Get
            Return iViewGroupNumberOnElectro
        End Get
    End Property

    Property SupervisorMode As Boolean
        Set(value As Boolean)
            iSupervisorMode = value
        End Set
        Get
            Return iSupervisorMode
        End Get
    End Property

    Property AdminMode As Integer
        Set(value As Integer)
            iAdminMode = value
        End Set
        Get
            Return iAdminMode
        End Get
    End Property

    Property AdminFili As Integer
        Set(value As Integer)
            iAdminFili = value
        End Set
        Get
            Return iAdminFili
        End Get
    End Property

    Property AdminName As String
        Set(value As String)
            iAdminName = value
        End Set
        Get
            Return iAdminName
        End Get
    End Property

    Property AdminSigniture As String
        Set(value As String)
            iAdminSigniture = value
        End Set
        Get
            Return iAdminSigniture
        End Get
    End Property

    ''' <summary>
    ''' Each per-product AuDaCon property is an independent SortedList keyed by AudaconProduct,
    ''' created new for every instance and kept sorted by key. Add with a key already present throws
    ''' ArgumentException, and reading a missing key through the indexer throws
    ''' KeyNotFoundException. Use TryGetValue to read a key that may be missing, or assign through
    ''' the indexer to insert or overwrite a key.
    ''' </summary>
    Property AuDaConUrl As New SortedList(Of AudaconProduct, String)
    Property AuDaConTecRMIUrl As New SortedList(Of AudaconProduct, String)
    Property AuDaConLicenceNumber As New SortedList(Of AudaconProduct, String)
    Property AuDaConLicenceHash As New SortedList(Of AudaconProduct, String)
    Property AuDaConLicenced As New SortedList(Of AudaconProduct, Boolean)
    Property AuDaConLanguage As New SortedList(Of AudaconProduct, String)
    ''' <summary>
    ''' A single string shared by all products, unlike the keyed lists around it.
    ''' </summary>
    Property AuDaConCountry As String = "cz"
    Property AuDaConCompanyName As New SortedList(Of AudaconProduct, String)
    Property AuDaConUserName As New SortedList(Of AudaconProduct, String)
    Property AuDaConPassword As New SortedList(Of AudaconProduct, String)
    ''' <summary>
    ''' These three auto-properties start at 0 and are serialized like the other auto-properties.
    ''' </summary>
    Property AuDaConCatalogManufacturer As Int32 = 0
    Property AuDaConCatalogModel As Int32 = 0
    Property AuDaConCatalogEngine As Int32 = 0
    ''' <summary>
    ''' Reads and writes iOrderConfirmTradingTerms, which starts True, so the property returns True
    ''' until something sets it to False.
    ''' </summary>
    Property OrderConfirmTradinTerms As Boolean
        Set(value As Boolean)
            iOrderConfirmTradingTerms = value
        End Set
        Get
            Return iOrderConfirmTradingTerms
        End Get
    End Property

    Property ApsiViceDodavatelu As Boolean
        Set(value As Boolean)
            iApsiViceDodavatelu = value
        End Set
        Get
            Return iApsiViceDodavatelu
        End Get
    End Property

    ''' <summary>
    ''' Starts at -1 through its backing field and is independent of the ApsiViceDodavatelu flag.
    ''' Setting one does not reset or check the other.
    ''' </summary>
    Property ApsiViceDodavateluSelectedPartner As Int32
        Set(value As Int32)
            iApsiViceDodavateluSelectedPartner = value
        End Set
        Get
            Return iApsiViceDodavateluSelectedPartner
        End Get
    End Property
    ''' <summary>
    ''' Starts at Rights.None, so an instance grants no ZpetneListy rights until a caller assigns
    ''' them.
    ''' </summary>
    Property ZpetneListyRights As RALMETEC.ZpetneListy.Enums.Rights = RALMETEC.ZpetneListy.Enums.Rights.None
    Property StromUniDilu As Integer = 0
    ''' <summary>
    ''' Each instance gets its own StockViewSettingUser, so changes to one user's stock settings do
    ''' not reach another's.
    ''' </summary>
    Property StockSetting As StockViewSettingUser = New StockViewSettingUser
    ''' <summary>
    ''' Starts True, unlike most Boolean flags in this class, which start False.
    ''' </summary>
    Property ShowDPH As Boolean = True
End Class
