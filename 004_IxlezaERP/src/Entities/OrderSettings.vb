' Carries in one serializable object everything gathered for a single order: customer identity,
' billing and delivery details, the chosen transport and payment options, currency, document and
' order types, and registration choices. The constructor copies its arguments one by one into
' matching properties and sets GatewayCheckoutID itself. Several properties are not constructor
' arguments and are left for later code to fill, such as the status result, customer and branch
' IDs, payment type and the XSLT data source. No member reads, checks or combines the values; the
' class only holds them.
Imports Ixleza.ERP.Documents
Imports Ixleza.ERP.Stocks
Imports Ixleza.ERP.Entities.XsltDataSources
Imports Ixleza.ERP.Orders
Imports Ixleza.ERP.Payments
Imports Types = Ixleza.ERP.Entities.Orders.Types

Namespace Entities
''' <summary>
''' Marked Serializable, so the runtime's serializers can store an instance together with the
''' backing fields of all its properties, which includes the Address and OrderComplete objects it
''' references.
''' </summary>
<Serializable()> _
Public Class OrderSettings
    ''' <summary>
    ''' The initializer makes this False, and the constructor never sets it, so it stays False until
    ''' it is set elsewhere.
    ''' </summary>
    Public Property IsSent() As Boolean = False
    ''' <summary>
    ''' This is not a constructor argument, so it keeps its type's default value until it is
    ''' assigned elsewhere.
    ''' </summary>
    Public Property OrderStatus() As OperationResult
    ''' <summary>
    ''' CustomerID, HeadquatersID and BranchID are not constructor arguments either, so each stays 0
    ''' after construction.
    ''' </summary>
    Public Property CustomerID() As Integer
    Public Property HeadquatersID() As Integer
    Public Property BranchID() As Integer
    Public Property IsCompany() As Boolean
    Public Property CompanyName() As String
    Public Property UserLogin() As String
    Public Property EmailSubscriber() As String
    Public Property PhoneSubscriber() As String
    Public Property EmailRecipient() As String
    Public Property PhoneRecipient() As String
    Public Property BillingCompanyName() As String
    Public Property BillingFirstName() As String
    Public Property BillingLastName() As String
    Public Property BillingAddress() As Address
    Public Property IC() As String
    Public Property DIC() As String
    Public Property ICDPH() As String
    Public Property VatPayer() As Boolean
    ''' <summary>
    ''' The flag is stored exactly as given. The constructor still sets DeliveryCompanyName,
    ''' DeliveryName and DeliveryAddress when the flag is False, so code reading those fields has to
    ''' check this flag itself.
    ''' </summary>
    Public Property IsDeliveryAddressDifferent() As Boolean
    Public Property DeliveryCompanyName() As String
    Public Property DeliveryName() As String
    Public Property DeliveryAddress() As Address
    Public Property TransportMethodID() As Integer
    Public Property TransportMethod() As String
    ''' <summary>
    ''' The constructor never sets this, so it stays 0.
    ''' </summary>
    Public Property TransportServiceID() As Integer
    Public Property StockID() As Integer
    Public Property Notes() As String
	Public Property DeliveryID() As Integer
	Public Property SendOrderConfirmation() As Boolean
	Public Property OrderProductsNotOnStock() As Boolean
	Public Property FinalDocumentType() As Ixleza.ERP.Documents.Orders.OrderFinalDocumentType
	Public Property FinalDocumentTypeName() As String
	''' <summary>
	''' Only PaymentSubType and PaymentSubTypeName come from the constructor. PaymentType and
	''' PaymentTypeName keep their defaults (the enum's zero value and Nothing) until they are
	''' assigned elsewhere.
	''' </summary>
	Public Property PaymentType() As PaymentTypes
	Public Property PaymentTypeName() As String

	Public Property SeparateOnSingleDocument() As Boolean
	Public Property PaymentSubType() As PaymentMethods
	Public Property PaymentSubTypeName() As String
	Public Property ConfirmationEmail() As String
    Public Property Password() As String
    Public Property OrderPassword() As String
    Public Property IWantToRegister() As Boolean

    Public Property CurrencyCode() As String
    Public Property CurrencyID() As Integer

    ''' <summary>
    ''' The Is flag, ID and text of each of the five transport groups here and below are stored
    ''' separately. Any mix of flags can therefore be held at once, and nothing ties an ID to its
    ''' text or to TransportMethodID. CurrencyCode and CurrencyID are likewise not checked against
    ''' each other.
    ''' </summary>
    Public Property IsZasilkovna() As Boolean
    Public Property TransportZasilkovnaID() As Integer
    Public Property TransportZasilkovna() As String

    Public Property IsBalikovna() As Boolean
    Public Property TransportBalikovnaID() As Integer
    Public Property TransportBalikovna() As String

    Public Property IsDpd() As Boolean
    Public Property TransportDpdID() As Integer
    Public Property TransportDpd() As String

    Public Property IsPpl() As Boolean
    Public Property TransportPplID() As Integer
    Public Property TransportPpl() As String

    Public Property IsPersonalPick() As Boolean
    Public Property TransportPersonalPickID() As Integer
    Public Property TransportPersonalPick() As String

	Public Property CustomOrderNumber() As String
	Public Property IsHeurekaOverenoConfirmed() As Boolean
	''' <summary>
	''' Types is the import alias declared at the top for Ixleza.ERP.Entities.Orders.Types.
	''' </summary>
	Public Property OrderType() As Types
	Public Property OrderTypeName() As String

	''' <summary>
	''' The constructor does not set this, so it stays Nothing until the data source is attached
	''' elsewhere.
	''' </summary>
	Public Property OrderCompleteXSLTDataSource() As OrderComplete

    Public Property ExpeditionType() As Integer
    Public Property GatewayCheckoutID() As Long
    ''' <summary>
    ''' The type is nullable, so passing Nothing leaves the property with HasValue False rather than
    ''' any date.
    ''' </summary>
    Public Property SettlementDate() As DateTime?

    ''' <summary>
    ''' This is the only constructor, so there is no parameterless way to create an instance. All
    ''' values arrive by position in one long list, and neighbouring arguments of the same type,
    ''' such as the many Strings or Integers, would be swapped without any compile error if the
    ''' order were changed.
    ''' </summary>
    Public Sub New(ByVal isCompany As Boolean, ByVal userLogin As String, ByVal emailSubscriber As String, ByVal phoneSubscriber As String, ByVal emailRecipient As String, ByVal phoneRecipient As String,
                   ByVal billingCompanyName As String, ByVal billingFirstName As String, ByVal billingLastName As String, ByVal billingAddress As Address, ByVal ic As String, ByVal dic As String,
                   ByVal icDPH As String, ByVal vatPayer As Boolean, ByVal isDeliveryAddressDifferent As Boolean,
                   ByVal deliveryCompanyName As String, ByVal deliveryName As String, ByVal deliveryAddress As Address, ByVal deliveryID As Integer, ByVal transportMethodID As Integer,
                   ByVal transportMethod As String, ByVal isZasilkovna As Boolean, ByVal transportZasilkovnaID As Integer, ByVal transportZasilkovna As String,
                   ByVal isBalikovna As Boolean, ByVal transportBalikovnaID As Integer, ByVal transportBalikovna As String, ByVal isDpd As Boolean,
                   ByVal transportDpdID As Integer, ByVal transportDpd As String, ByVal isPpl As Boolean, ByVal transportPplID As Integer, ByVal transportPpl As String,
                   ByVal isPersonalPick As Boolean, ByVal transportPersonalPickID As Integer, ByVal transportPersonalPick As String,
                   ByVal stockID As Integer, ByVal notes As String, ByVal sendOrderConfirmation As Boolean, ByVal orderProductsNotOnStock As Boolean, ByVal finalDocumentType As Ixleza.ERP.Documents.Orders.OrderFinalDocumentType, ByVal finalDocumentTypeName As String, ByVal orderType As Types, ByVal orderTypeName As String, ByVal separateOnSingleDocument As Boolean, ByVal paymentSubType As PaymentMethods, ByVal paymentSubTypeName As String, ByVal confirmationEmail As String, ByVal password As String, ByVal orderPassword As String, ByVal iWantToRegister As Boolean, ByVal customOrderNumber As String, ByVal isHeurekaOverenoConfirmed As Boolean, ByVal currencyCode As String, ByVal currencyID As Integer,
                   ByVal expeditionType As Integer, ByVal settlementDate As DateTime?)
        Me.StockID = stockID
        Me.Notes = notes
        Me.DeliveryID = deliveryID
        Me.TransportMethodID = transportMethodID
        Me.TransportMethod = transportMethod
        Me.IsZasilkovna = isZasilkovna
        Me.TransportZasilkovnaID = transportZasilkovnaID
        Me.TransportZasilkovna = transportZasilkovna
        Me.IsBalikovna = isBalikovna
        Me.TransportBalikovnaID = transportBalikovnaID
        Me.TransportBalikovna = transportBalikovna
        Me.IsDpd = isDpd
        Me.TransportDpdID = transportDpdID
        Me.TransportDpd = transportDpd
        Me.IsPpl = isPpl
        Me.TransportPplID = transportPplID
        Me.TransportPpl = transportPpl
        Me.IsPersonalPick = isPersonalPick
        Me.TransportPersonalPickID = transportPersonalPickID
        Me.TransportPersonalPick = transportPersonalPick
        Me.SendOrderConfirmation = sendOrderConfirmation
        Me.OrderProductsNotOnStock = orderProductsNotOnStock
        Me.FinalDocumentType = finalDocumentType
        Me.FinalDocumentTypeName = finalDocumentTypeName
        Me.OrderType = orderType
        Me.OrderTypeName = orderTypeName
		Me.SeparateOnSingleDocument = separateOnSingleDocument
		Me.PaymentSubType = paymentSubType
		Me.PaymentSubTypeName = paymentSubTypeName
		Me.ConfirmationEmail = confirmationEmail
		Me.Password = password
		Me.OrderPassword = orderPassword
		Me.IWantToRegister = iWantToRegister
		Me.CustomOrderNumber = customOrderNumber
		Me.IsHeurekaOverenoConfirmed = isHeurekaOverenoConfirmed
        Me.CurrencyCode = currencyCode
        Me.CurrencyID = currencyID
        ' This value is fixed at -1 and not taken from an argument, so every new instance starts
        ' with -1 until a real checkout ID is assigned.
        Me.GatewayCheckoutID = -1
        Me.ExpeditionType = expeditionType
        Me.SettlementDate = settlementDate

        Me.IsCompany = isCompany
        Me.UserLogin = userLogin
        Me.EmailSubscriber = emailSubscriber
        Me.PhoneSubscriber = phoneSubscriber
        Me.EmailRecipient = emailRecipient
        Me.PhoneRecipient = phoneRecipient
        Me.BillingCompanyName = billingCompanyName
        Me.BillingFirstName = billingFirstName
        Me.BillingLastName = billingLastName
        Me.BillingAddress = billingAddress
        Me.IC = ic
        Me.DIC = dic
        Me.ICDPH = icDPH
        Me.VatPayer = vatPayer
        Me.IsDeliveryAddressDifferent = isDeliveryAddressDifferent
        Me.DeliveryCompanyName = deliveryCompanyName
        Me.DeliveryName = deliveryName
        Me.DeliveryAddress = deliveryAddress
    End Sub

End Class
End Namespace
