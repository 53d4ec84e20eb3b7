' Defines serializable result types for remote customer services: a customer's identification and
' addresses, and response wrappers that pair a payload with a state code. Each response declares
' its own nested States enum. Values 1 to 3 mean the same in all of them. Value 4 is
' InvalidCustomerToken in every response except the basket one, and higher values add failures
' specific to one operation.
Imports Branch = Ixleza.ERP.Company.Branch
Namespace Entities
''' <summary>
''' For binary serialization every field type must also be serializable, so Branch and Address have
''' to be marked too, or serializing this class throws.
''' </summary>
<Serializable> Public Class RemoteCustomerDetails
    Public Property Provider As Branch
    Public Property CustomerName As String
    Public Property IC As String
    Public Property DIC As String
    Public Property DIC2 As String
    Public Property EDIAddressID As Integer
    Public Property BillingAddress As Address
    Public Property DeliveryAddress As Address

    ''' <summary>
    ''' Only the identification fields and the EDI address ID are set here; Provider and both
    ''' addresses stay Nothing until assigned.
    ''' </summary>
    Public Sub New(ByVal customerName As String, ByVal ic As String, ByVal dic As String, ByVal dic2 As String, ByVal ediAddressID As Integer)
        Me.CustomerName = customerName
        Me.IC = ic
        Me.DIC = dic
        Me.DIC2 = dic2
        Me.EDIAddressID = ediAddressID
    End Sub
End Class
<Serializable> Public Class GetCustomerByRedirectTokenResponse

    Public Property CustomerDetails As RemoteCustomerDetails
    Public Property State As States

    Public Sub New(ByVal customerDetails As RemoteCustomerDetails, ByVal state As States)

        Me.CustomerDetails = customerDetails
        Me.State = state
    End Sub

    Public Enum States As Integer

        Success = 1
        WSDisabled = 2
        InvalidWSPassword = 3
        InvalidCustomerToken = 4
    End Enum
End Class
<Serializable> Public Class GetACIProductsWithDetailsResponse

    Public Property CatalogResult As CatalogResult
    Public Property State As States

    Public Sub New(ByVal cr As CatalogResult, ByVal state As States)

        Me.CatalogResult = cr
        Me.State = state
    End Sub

    Public Enum States As Integer

        Success = 1
        WSDisabled = 2
        InvalidWSPassword = 3
        InvalidCustomerToken = 4
    End Enum
End Class
<Serializable> Public Class AddACIProductToBasketResponse

    Public Property State As States

    Public Sub New(ByVal state As States)

        Me.State = state
    End Sub

    ''' <summary>
    ''' Values 5 to 7 extend the shared codes with failures specific to adding a product to the
    ''' basket.
    ''' </summary>
    Public Enum States As Integer

        Success = 1
        WSDisabled = 2
        InvalidWSPassword = 3
        InvalidCustomerToken = 4
        ProductNotFound = 5
        InvalidAmount = 6
        CantAdd = 7
    End Enum
End Class
<Serializable> Public Class GetBasketAndRemoveItsContentResponse

    Public Property BasketContent As BasketContent
    Public Property State As States

    Public Sub New(ByVal basketContent As BasketContent, ByVal state As States)

        Me.BasketContent = basketContent
        Me.State = state
    End Sub

    ''' <summary>
    ''' Here 4 means invalid customer credentials rather than an invalid token, and 5 to 7 cover
    ''' blocked, archived and unspecified failures, so reading these numbers with another response's
    ''' enum would give the wrong meaning.
    ''' </summary>
    Public Enum States As Integer

        Success = 1
        WSDisabled = 2
        InvalidWSPassword = 3
        InvalidCustomerCredentials = 4
        CustomerBlocked = 5
        CustomerArchived = 6
        UnspecifiedError = 7
    End Enum
End Class
End Namespace
