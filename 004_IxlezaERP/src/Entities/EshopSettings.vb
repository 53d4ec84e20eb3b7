Imports System.Runtime.Serialization
Imports Ixleza.ERP.Config

Namespace Entities
''' <summary>
''' Settings for one eshop. DataContractSerializer reads and writes only members marked DataMember,
''' and here EshopName is the only one. Every other property comes back at its default after such a
''' round trip unless it gets its own DataMember attribute.
''' </summary>
<DataContract>
Public Class EshopSettings
    ''' <summary>
    ''' Set once from the clock at construction. Every property is a plain auto-property, so
    ''' assigning other settings never updates this value.
    ''' </summary>
    Public Property LastUpdated As Date
    ''' <summary>
    ''' This is the only marked member. Without it the contract has no data members, and
    ''' DataContractSerializer writes an empty element for the whole object.
    ''' </summary>
    <DataMember>
    Public Property EshopName As String
    ''' <summary>
    ''' if true, shows a warning about overdue invoices in B2B
    ''' </summary>
    Public Property ShowOverdueInvoicesWarning As Boolean
    ''' <summary>
    ''' if true, prevents registered customers to make orders online
    ''' </summary>
    Public Property IsCustomerWithOverdueInvoicesBlocked As Boolean
    ''' <summary>
    ''' if false, prevent insert of products with zero stock to basket
    ''' </summary>
    Public Property AreOutOfStockProductsInsertableToBasket As Boolean
    ''' <summary>
    ''' If true, IC has to be filled in order form
    ''' </summary>
    Public Property IsICMandatory As Boolean
    ''' <summary>
    ''' If true, DIC must be filled in order form
    ''' </summary>
    Public Property IsDICMandatory As Boolean
    ''' <summary>
    ''' Shows "not found" part in product treeview
    ''' </summary>
    Public Property IsFormNotFoundVisible As Boolean
    ''' <summary>
    ''' If true, custom email text will be on top after order completion
    ''' instead of order completion email
    ''' </summary>
    Public Property IsCustomEmailTextOnTop As Boolean
    ''' <summary>
    ''' Maximum number of results in expert and smart search
    ''' </summary>
    Public Property NumberFulltextResults As Integer
    ''' <summary>
    ''' If true then in email which is send after registration
    ''' is possible to choose language of email's content
    ''' </summary>
    Public Property IsEnabledMultilanguageRegistrationResponse As Boolean
    Public Property IsEETEnabled As Boolean
    ''' <summary>
    ''' If true, then purchase price is visible only for admin users
    ''' </summary>
    Public Property IsPurchasePriceVisibleOnly As Boolean
    ''' <summary>
    ''' Override user's setting of vatincluded settings
    ''' </summary>
    Public Property IsPriceWithVatPreffered As Boolean
    Public Property IsQualityLevelFilterApplied As Boolean
    Public Property IsOrderProductsNotOnStockShow As Boolean
    Public Property IsPreferredOrderProductsNotOnStock As Boolean
    Public Property ViewNewsletter As Boolean
    ''' <summary>
    ''' If false then products with no active suppliers won't be displayed in searches
    ''' </summary>
    Public Property ShowProductsWithoutActiveSuppliers As Boolean
    ''' <summary>
    ''' It true then bot protection is enabled
    ''' </summary>
    Public Property IsBotProtectionEnabled As Boolean
    Public Property OrderNotePlaceholderText As String
    Public Property ShowLongProductNamesInList As Boolean
    Public Property ShowLastBoughtProductsInBasket As Boolean
    ''' <summary>
    ''' Sortings dashboard chart
    ''' </summary>
    Public Property SortingDashboardChart As Boolean
    Public Property BonusProgramInformationText As String
    ''' <summary>
    ''' Atach general terms of business conditions to email
    ''' </summary>
    Public Property GeneralTermsFiles As File
    ''' <summary>
    ''' Atach return of form to email
    ''' </summary>
    Public Property IsReturnedGoodsFilesSendByEmailEnabled As Boolean
    ''' <summary>
    ''' Atach return of form to email
    ''' </summary>
    Public Property ReturnedGoodsFiles As File
    ''' <summary>
    ''' If true then in email is atach general terms files
    ''' </summary>
    Public Property IsGeneralTermsFilesSendByEmailEnabled As Boolean
    ''' <summary>
    ''' If true then in delivery tooltip is displayed credit
    ''' </summary>
    Public Property IsCreditDisplayed As Boolean
    ''' <summary>
    ''' If true then visible button share in detail product
    ''' </summary>
    Public Property IsShareButtonVisible As Boolean
    Public Property IsDeliveryNotePaymentEnabled As Boolean
    Public Property ShowProductsInLastNodeOnly As Boolean
    ''' <summary>
    ''' Show order checkbox, that which displayed order number must be entered by customer
    ''' </summary>
    Public Property ShowCustomOrderNumber As Boolean
    Public Property InsertDeliveryPaymentServiceProductsToOrder As Boolean
    Public Property NoReplyEmailAddress As String
    Public Property OrderEmailReplyTo As String
    Public Property ForceCustomerRegistration As Boolean
    Public Property ForceOrderConfirmationEmail As Boolean
    Public Property DefaultCheckedCustomerRegistrationState As Boolean
    Public Property SendEmailsToProvider As Boolean
    Public Property ProviderEmailAddress As String
    Public Property ShowOrderAuthenticationPassword As Boolean
    Public Property AllowStockChangeInOrderForm As Boolean
    Public Property Catalogs As Catalogs
    Public Property Search As SearchSettings
    Public Property ShowOrderTermsAndConditionsConfirmation As Boolean
    Public Property DefaultOrderTermsAndConditionsConfirmationState As Boolean
    Public Property IsOrderTermsAndConditionsConfirmationMandatory As Boolean
    Public Property ShowRegistrationTermsAndConditionsConfirmation As Boolean
    Public Property ShowOrderGDPRMarketingPurposesConfirmation As Boolean
    Public Property ShowRegistrationGDPRMarketingPurposesConfirmation As Boolean
    Public Property DefaultRegistrationTermsAndConditionsConfirmationState As Boolean
    Public Property IsRegistrationTermsAndConditionsConfirmationMandatory As Boolean
    Public Property ShowPrivacyPolicyConfirmation As Boolean
    Public Property DefaultPrivacyPolicyConfirmationState As Boolean
    Public Property IsPrivacyPolicyConfirmationMandatory As Boolean
    Public Property Seo As Entities.Seo.Modul
    Public Property IsPublicWSEnabled As Boolean
    Public Property PublicWSPassword As String
    ''' <summary>
    ''' Enable starttls for SMTP server
    ''' </summary>
    Public Property SMTPStartTLS As Boolean
    Public Property DefaultLanguage As Ixleza.ElvaLia.Culture.Languages
    Public Property SaveCustomerPrefferdLanguage As Boolean
    Public Property DeliveryNotesViewEnabled As Boolean
    Public Property DownloadsViewEnabled As Boolean
    ''' <summary>
    ''' As New initializers run when the object is built, before the body of Sub New. On a new
    ''' instance this and TecDocSettings are never Nothing, though a caller can still assign Nothing
    ''' later.
    ''' </summary>
    Public Property CrossSettings As New CrossSettings
    Public Property TecDocSettings As New Ixleza.ERP.Entities.TecDoc.Settings
    Public Property DefaultProductViewMode As Entities.CatalogResult.ViewModes
    Public Property IsOrderExpeditionStartDisplayedB2C As Boolean
    Public Property IsOrderExpeditionStartDisplayedB2B As Boolean
    Public Property NewOrderSetEntireOnly As Boolean
    Public Property IsPurchasePricePriorizedToDisplay As Boolean
    Public Property SystemReplacementsMaxLevel As Integer
    Public Property SMTPServer As String
    ''' <summary>
    ''' Zero until assigned. Nothing in this class checks the range.
    ''' </summary>
    Public Property SMTPPort As Integer
    Public Property SMTPLogin As String
    Public Property SMTPPassword As String
    Public Property B2CEnabled As Boolean
    Public Property SetPriceViewTypeForRegisteringChildren As Boolean
    Public Property EditableLoginOnRegistration As Boolean
    Public Property AutoConfirmRegistration As Boolean
    Public Property AutoLoginAfterRegistration As Boolean
    Public Property ReclamationsViewEnabled As Boolean
    Public Property ProductReturnsViewEnabled As Boolean
    Public Property NewRegistrationEnabled As Boolean
    Public Property DefaultStockID As Integer
    Public Property HeaderScripts As String
    Public Property BodyScripts As String
    Public Property ConversionScripts As String
    Public Property CacheEnabled As Boolean
    Public Property GoPayApiUrl As String
    Public Property GoPayClientID As String
    Public Property GoPayClientSecret As String
    Public Property GoPayGoID As String
    Public Property SendOrderEmailCopyTo As String
    ''' <summary>
    ''' Nothing on a new instance, because the constructor does not create it. Entries are kept
    ''' sorted by language. Add throws for a language that is already present, while the indexer
    ''' overwrites it. Reading a language that has no entry throws KeyNotFoundException.
    ''' </summary>
    Public Property OrderEmailSubject As SortedList(Of Ixleza.ElvaLia.Culture.Languages, String)
    Public Property ContactFormEmail As String
    ''' <summary>
    ''' Maximum number of lastbought products
    ''' </summary>
    Public Property MaxLastOrderProductsCount As Integer
    ''' <summary>
    ''' If true then in detail product and product catalog is displayed button mark
    ''' </summary>
    Public Property IsProductFlagsShow As Boolean
    ''' <summary>
    ''' There shows some small stamp, when a product has a discount
    ''' </summary>
    Public Property IsDiscountFlagDisplayed As Boolean
    Public Property IsOrderOnlyWithLoginEnabled As Boolean
    Public Property ShowSelectVehicleWizardB2C As Boolean
    Public Property ShowSelectVehicleWizardB2B As Boolean
    Public Property ShowSelectEBCUniversalCarsTreeWizardB2C As Boolean
    Public Property ShowSelectEBCUniversalCarsTreeWizardB2B As Boolean
    ''' <summary>
    ''' Redirect URLs if has opened old eshop version
    ''' </summary>
    Public Property RedirectURLs As List(Of RedirectUrl)
    Public Property IsPurchasePriceVisibleOnlyB2C As Boolean
    Public Property CustomEmailText As String
    Public Property ToastNotificationTimeout As Integer
    Public Property MinimumPriceForProductReturn As Double
    ''' <summary>
    ''' The flag determines whether the stock status is displayed in the shopping basket
    ''' </summary>
    Public Property AreStockStatesInBasketDisplayed As Boolean
    Public Property SurchargesInformationsUrlAddress As String
    Public Property SmartSearchInformationsUrlAddress As String
    Public Property ShowProductDetailOnStockOnlyReplacements As Boolean
    Public Property PreferProductsWithCodeStartingAtSearchedPhrase As Boolean
    Public Property IsSettingShowDeliveryTimesDisplayed As Boolean
    ''' <summary>
    ''' Web service for brave smart search
    ''' </summary>
    Public Property SmartSearchWSUrlAddress As String
    ''' <summary>
    ''' Web service for brave smart search, part of URL for customer authentication
    ''' </summary>
    Public Property SmartSearchWSAuthToken As String
    Public Property CopyTransportTypeToOrderNote As Boolean
    ''' <summary>
    ''' Email is compulsory in order in B2C
    ''' </summary>
    Public Property IsEmailInOrderMandatoryB2C As Boolean
    ''' <summary>
    ''' Phone is compulsory in order in B2C
    ''' </summary>
    Public Property IsPhoneInOrderMandatoryB2C As Boolean
    ''' <summary>
    ''' Email is compulsory in order in B2B
    ''' </summary>
    Public Property IsEmailInOrderMandatoryB2B As Boolean
    ''' <summary>
    ''' Phone is compulsory in order in B2B
    ''' </summary>
    Public Property IsPhoneInOrderMandatoryB2B As Boolean
    Public Property FavouriteManufacturersInSelectVehicleWizardB2C As String
    Public Property FavouriteManufacturersInSelectVehicleWizardB2B As String
    Public Property PrefferedStates As String
    Public Property IsPrefferedStatesOnlyDisplayed As Boolean
    ''' <summary>
    ''' Filter manufacturers are displayed in eshop
    ''' </summary>
    Public Property IsFilterManufacturersDisplayed As Boolean
    ''' <summary>
    ''' Filter parameters are displayed in eshop
    ''' </summary>
    Public Property IsFilterParametersDisplayed As Boolean
    Public Property IsTextInformationAboutProductReturnDisplayed As Boolean
    ''' <summary>
    ''' Url address of old eshop version
    ''' </summary>
    Public Property OlderEshopVersionUrl As String
    Public Property ShowBasketSelectorB2C As Boolean
    Public Property ShowBasketSelectorB2B As Boolean
    Public Property ShowPriceTooltipOnHoverB2C As Boolean
    Public Property ShowPriceTooltipOnHoverB2B As Boolean
    Public Property AutoCollapseUnusedTreeNodes As Boolean
    Public Property DefaultVINSearchSource As Search.VINSearchSources
    Public Property ShowVehicleImagesInTecDocEngineSelector As Boolean
    Public Property GroupPriorityTakePrecedenceOverDistributionStockStateInSorting As Boolean
    Public Property IsNumberTypeInSearchResultVisible As Boolean
    Public Property RememberCustomersProductSortMethod As Boolean
    ''' <summary>
    ''' Menu items cotains everything except links to product group
    ''' </summary>
    Public Property ShowCustomMenuB2C As Boolean
    Public Property ShowCustomMenuB2B As Boolean
    ''' <summary>
    ''' Display slideshow in every page
    ''' </summary>
    Public Property ShowSlideshowB2C As Boolean
    Public Property ShowSlideshowB2B As Boolean
    Public Property ShowBasketB2C As Boolean
    Public Property ShowBasketB2B As Boolean
    Public Property ShowButtonForDisplayReplacementsInProductList As Boolean
    ''' <summary>
    ''' Display system replacements
    ''' </summary>
    Public Property ShowSystemReplacements As Boolean
    ''' <summary>
    ''' Display tecDoc replacements
    ''' </summary>
    Public Property ShowTecDocReplacements As Boolean
    ''' <summary>
    ''' Display systém and tecDoc replacements
    ''' </summary>
    Public Property ShowSystemTecDocReplacements As Boolean
    Public Property IsOrderTypeVisibleB2C As Boolean
    Public Property IsOrderTypeVisibleB2B As Boolean
    Public Property IsFinalDocumentTypeVisibleB2B As Boolean
    Public Property IsFinalDocumentTypeVisibleB2C As Boolean
    ''' <summary>
    ''' Remember filter by customer on stock only by cookie
    ''' </summary>
    Public Property RememberCustomersOnStockOnlyFilter As Boolean
    Public Property GoPayDefaultPaymentMethod As Orders.GoPayPaymentMethods
    Public Property ShowPriceOffer As Boolean
    Public Property DirectlyVisibleDeliveryTimes As Integer
    Public Property AlwaysShowDayNamesInDeliveryTimes As Boolean
    ''' <summary>
    ''' If true then on webpage "last bought products" is shows login form for unauthorized access by default
    ''' </summary>
    Public Property ShowLoginFormOnHomePage As Boolean
    Public Property InvoicesExternalUrlAddress As String
    Public Property InvoicesExternalUrlPassword As String
    Public Property DefaultInvoicingPeriod As Ixleza.ElvaLia.Culture.InvoicingPeriod
    Public Property PerformanceOptimization As Entities.PerformanceOptimization
    Public Property DefaultPriceLevelNotAuthetified As Integer
    Public Property DefaultPriceLevel As Integer
    Public Property DefaultPriceArea As Integer
    Public Property ShowExportInvoiceToCSVforApsi As Boolean
    Public Property ShowDeliveryNotesConfirmation As Boolean
    Public Property ForceDeliveryNotesConfirmation As Boolean
    ''' <summary>
    ''' The constructor does not assign this, so it stays Date.MinValue until something sets it.
    ''' </summary>
    Public Property DeliveryNotesConfirmationStartDate As DateTime
    Public Property DeliveryNotesConfirmationIgnoredDaysCount As Integer
    Public Property PayoutApiUrl As String
    Public Property PayoutKey As String
    Public Property PayoutSecret As String
    Public Property ShowPromoCodes As Boolean
    Public Property IsSurchargeLikeItemInBasket As Boolean
    Public Property ShowUniversalTreeRootCategoriesStatic As Boolean
    Public Property ShowTreeInUniversalPartsProducts As Boolean
    Public Property AreFlaggedProductsOnTop As Boolean
    Public Property ProductComparePosition As UISetting.ProductCompareBarPosition
    Public Property ShowOnlyOneAddToBasketButtonWithDeliveryTimes As Boolean
    Public Property BasketShowImportExport As Boolean
    Public Property IsPasswordChangeEnabled As Boolean
    Public Property SearchForOEWithStartsWith As Boolean
    Public Property ShowLicensePlatesIncludeHeadquaters As Boolean
    Public Property PayoutDirectPaymentMethod As String
    Public Property DirectoryForTranslations As String
    Public Property ProductImagesWatermarkText As String
    Public Property UseUniversalPartsTreeNodesDynamicLoad As Boolean
    Public Property ShowSelectUniversalPartsCategoryWizardB2C As Boolean
    Public Property ShowSelectUniversalPartsCategoryWizardB2B As Boolean
    Public Property LaximoRedirectURLIfNotFoundMatch As String
    Public Property LaximoRedirectIfNotFoundMatch As Boolean
    Public Property ProductPointEnabled As Boolean
    Public Property ProductPointShowInPoints As Boolean
    Public Property ProductPointValueForCustomer As Double
    Public Property MaxPromoCodesInOrderCount As Integer
    Public Property CountryListOptions As Ixleza.ElvaLia.Culture.CountryListOptions
    Public Property OrderFormShowDeliveryTimeSetting As Boolean
    Public Property AllowSignInWithGoogle As Boolean
    Public Property GoogleAuthApiClientID As String
    Public Property LimitAmountOfGoodsThanCanBeAddedToBasketToOnStockAmountInPriceAction As Boolean
    Public Property ShowCountdownBranchToUserRouteDeadline As Boolean
    Public Property CountdownBranchToUserRouteDeadlineTitle As String
    Public Property CountdownBranchToUserRouteDeadlineTooltip As String
    Public Property ShowOrderPriorityInBasket As Boolean
    Public Property ShowToogleToRetailPricesInBasket As Boolean
    Public Property StickyMainMenuEnabled As Boolean
    ''' <summary>
    ''' DataContractSerializer creates objects without running this constructor or any As New
    ''' initializer. An instance it produces has Search, Catalogs, Seo, RedirectURLs,
    ''' PerformanceOptimization, CrossSettings and TecDocSettings set to Nothing, and LastUpdated
    ''' set to Date.MinValue.
    ''' </summary>
    Sub New()
        ' Date.Now is local machine time with Kind Local, not UTC.
        LastUpdated = Date.Now
        ' Search, Catalogs and Seo are created here so code can read nested settings on a new
        ' instance without null checks. GeneralTermsFiles, ReturnedGoodsFiles and
        ' OrderEmailSubject get no such step and stay Nothing.
        Search = New SearchSettings
        Catalogs = New Catalogs
        Seo = New Entities.Seo.Modul
        ' Starts as an empty list rather than Nothing, so a new instance can be looped over with
        ' no redirects and no null check.
        RedirectURLs = New List(Of RedirectUrl)
        ' Created here like the other nested settings, so a new instance never holds Nothing for
        ' it.
        PerformanceOptimization = New Entities.PerformanceOptimization
    End Sub
End Class
End Namespace
