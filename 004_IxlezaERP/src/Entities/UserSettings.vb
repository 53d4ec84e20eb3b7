' Holds one user's session and preference state: identity and hierarchy IDs, contact and tax data,
' currency choices, catalogue and search defaults, delivery and payment options, and permission
' flags. Only members marked DataMember belong to the data contract, so everything else stays out
' of DataContract serialization. Login status is derived from ID alone, so a fresh instance counts
' as logged out until a positive ID is assigned. Address, Branch, BillingInformation and
' DeliveryInformation start as new objects, while StockSettings, Branches, BasketSettings,
' OrderSettings and PaymentMethods start as Nothing until a caller sets them.
Imports Ixleza.Core
Imports Ixleza.Core.Interfaces
Imports Ixleza.Core.Application
Imports Ixleza.Core.Data
Imports Ixleza.Core.Filters
Imports Ixleza.Core.Interfaces.Data
Imports Ixleza.ERP.Entities.Laximo
Imports Ixleza.ERP.Entities.Zasilkovna
Imports Ixleza.ElvaLia.Culture
Imports System.Runtime.Serialization
Imports Branch = Ixleza.ERP.Company.Branch
Namespace Entities
''' <summary>
''' With DataContract present, DataContractSerializer writes only the DataMember properties, so
''' login, password, names and flags are left out of that contract.
''' </summary>
<Serializable(),DataContract()> Public Class UserSettings

    ''' <summary>
    ''' The default of -1 marks an anonymous user; IsLogged treats both -1 and 0 as not logged in.
    ''' </summary>
    <DataMember()> _
    Public Property ID As Integer = -1

    Public Property OriginID As String

    <DataMember()> _
    Public Property HeadquatersID As Integer

    <DataMember()> _
    Public Property ParentID As Integer

    <DataMember()> _
    Public Property ParentBranchID As Integer

    <DataMember()> _
    Public Property BranchID As Integer

    ''' <summary>
    ''' A new GUID is generated per instance; DataContractSerializer does not run initializers, so a
    ''' deserialized copy has Nothing here rather than a GUID.
    ''' </summary>
    Public Property SessionGUID As String = Guid.NewGuid.ToString

    Public Property FirstName As String

    Public Property LastName As String

    <DataMember()> _
    Public Property CompanyName As String = String.Empty

    Public Property PhoneNumber As String

    Public Property Login As String

    Public Property Password As String

    Public Property IC As String
    Public Property DIC As String
    Public Property DIC2 As String

    ''' <summary>
    ''' The placeholder address uses empty strings and -1, so callers can read its parts without a
    ''' null check.
    ''' </summary>
    <DataMember()> _
    Public Property Address As New Address("", "", "", "", -1, "")

    Public Property SendOrderConfirmationEmail As Boolean
    Public Property OrderConfirmationEmail As String

    Public Property VatPayer As Boolean

    Public Property PreferredLanguage As Languages = Languages._NA

    Public Property Administrator As Boolean
    ''' <summary>
    ''' Example: ID -1 gives False, ID 0 gives False, ID 42 gives True.
    ''' </summary>
    Public ReadOnly Property IsLogged As Boolean
        Get
            Return ID > 0
        End Get
    End Property
    ''' <summary>
    ''' Currency members describe the active currency and the Default members the fallback;
    ''' CurrencySymbol and CurrencyCodeInCurrency are not DataMembers, so they do not travel with
    ''' the contract.
    ''' </summary>
    <DataMember()> _
    Public Property CurrencyID As Integer
    <DataMember()> _
    Public Property CurrencyCode As String
    Public Property CurrencySymbol As String
    <DataMember()> _
    Public Property CurrencyFormatMask As String
    Public Property CurrencyCodeInCurrency As String
    <DataMember()> _
    Public Property CurrencyExchangeRate As Double

    <DataMember()> _
    Public Property DefaultCurrencyID As Integer
    <DataMember()> _
    Public Property DefaultCurrencyCode As String
    <DataMember()> _
    Public Property DefaultCurrencyFormatMask As String
    Public Property DefaultCurrencySymbol As String

    Public Property IsChilrenRegistrationEnabled As Boolean = False

    Public Property OrderAuthenticationPassword As String

    <DataMember()> _
    Public Property StockSettings As StockSettings

    Public Property IsBranch As Boolean

    ''' <summary>
    ''' Branch starts as an empty instance, whereas Branches stays Nothing until assigned.
    ''' </summary>
    Public Property Branch As Branch = New Branch()

    Public Property Branches As Branches

    Public Enum DefaultManufacturersViews
        [Default]
        Favorite
        All
    End Enum
    Public Property DefaultManufacturersView As DefaultManufacturersViews

    ''' <summary>
    ''' _NA means no preference was chosen, leaving the choice of sorting and view mode to the code
    ''' that reads it.
    ''' </summary>
    Public Property DefaultProductSorting As CatalogResult.Sorting = CatalogResult.Sorting._NA
    Public Property DefaultProductViewMode As CatalogResult.ViewModes = CatalogResult.ViewModes._NA

    Public Property AreOtherTecDocNumbersUsed As Boolean

    Public Property IsOnStockOnlyVisible As Boolean

    Public Property IsPurchasePricePriorizedToDisplay As Boolean

    Public Property DefaultLaximoViewType As Entities.Laximo.VehicleDetail.ViewModes = Entities.Laximo.VehicleDetail.ViewModes._NA
    Public Property DefaultLevamViewType As Entities.Levam.VehicleDetail.ViewModes = Entities.Levam.VehicleDetail.ViewModes._NA

    Public Property PaymentType As Orders.PaymentTypes
    Public Property PaymentParentID As Integer
    Public Property TransportParentID As Integer

    Public Property DeliveryTimesToCustomer As DeliveryTimesToCustomer
    Public Property DeliveryTimesToBranch As DeliveryTimesToBranch
    Public Property DeliveryTimesToSupplier As DeliveryTimesToBranch


    Public Property DefaultSearchMethod As Search.SearchTypes = Search.SearchTypes.Number
    Public Property BasketSettings As BasketSettings
    Public Property OrderSettings As OrderSettings

    Public Property LaximoEnabled As Boolean
    ''' <summary>
    ''' -1 marks no transport chosen; PaymentParentID and TransportParentID instead default to 0.
    ''' </summary>
    Public Property TransportID As Integer = -1
    Public Property TransportBranchID As Integer = -1

    Public Property Shortcut As String

    Public Property ViewCustomersDiscountInPercent As Boolean = True

    Public Property ViewBonusInfo As Boolean
    Public Property ViewSellInfo As Boolean
    Public Property ViewInvoices As Boolean
    Public Property ViewOrders As Boolean

    Public Property PaymentMethods As PaymentMethods

    ''' <summary>
    ''' Stamped with local time when the instance is built, not when the data was loaded.
    ''' </summary>
    Public Property LastUpdated As Date = Date.Now

    Public Property IsZasilkovnaEnabled As Boolean
    Public Property VariableSymbol As String

    Public Property TimeShift As Integer = 0
    Public Property IgnoreProductGroupsHiding As Boolean = False

    Public Property IsSmartSearchEnabled As Boolean = False
    Public Property IsLevamEnabled As Boolean = False

    Public Property IsFreshlyLogged As Boolean
    Public Property PersonalPickupBranchID As Integer
    Public Property ProductReturnPermission As ProductReturns.Permissions
    Public Property ReclamationPermission As Reclamations.Permissions
    ''' <summary>
    ''' Nothing here is distinct from False, so readers can tell an unset option from an explicit
    ''' off.
    ''' </summary>
    Public Property ShowCredits As Boolean? = Nothing
    Public Property ForceDeliveryNotesConfirmation As Boolean? = Nothing

    Public Property BillingInformation As BillingInformation = New BillingInformation()
    Public Property DeliveryInformation As DeliveryInformation = New DeliveryInformation()

    Public Property ShowLicensePlateCreatedByHeadquater As Boolean = False

    Public Property SuperiorCustomerActiveToken As String

    Public Property ShowDayNamesInDeliveryTimes As Boolean

    Public Property ShowPriceWithVatPreffered As Boolean

    ''' <summary>
    ''' Values count up from OK = 0 in declared order, so inserting or reordering members changes
    ''' the stored integers.
    ''' </summary>
    Public Enum LoginStates As Integer
        OK
        BadUsernameOrPassword
        BadCPUID
        Blocked
        Archived
        BadEmail
        BadPassword
        BranchNotAllowed
    End Enum
    ''' <summary>
    ''' All defaults come from the property initializers; the constructor itself adds nothing.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
