' Declares a web-service contract in which every member takes a wsPassword string last and returns
' its own response type from Ixleza.ERP.Entities.WebServices. Three members identify the customer
' by customersToken, and one by customerLogin and customerPassword.
Imports Ixleza.ERP.Entities.WebServices
Namespace Entities
Public Interface IPublicWS
    '###################################################################################################################################################################### 
    ' CUSTOMERS and USERS

    Function GetCustomerByRedirectToken(customersToken As String, wsPassword As String) As GetCustomerByRedirectTokenResponse


    '###################################################################################################################################################################### 
    ' PRODUCTS

    Function GetACIProductsWithDetails(productCodes As List(Of String), customersToken As String, wsPassword As String) As GetACIProductsWithDetailsResponse
    ''' <summary>
    ''' Takes a single productCode with a Double amount, while GetACIProductsWithDetails takes a
    ''' List of codes.
    ''' </summary>
    Function AddACIProductToBasket(productCode As String, amount As Double, customersToken As String, wsPassword As String) As AddACIProductToBasketResponse


    '###################################################################################################################################################################### 
    ' BASKET

    Function GetBasketAndRemoveItsContent(customerLogin As String, customerPassword As String, wsPassword As String) As GetBasketAndRemoveItsContentResponse

End Interface

End Namespace
