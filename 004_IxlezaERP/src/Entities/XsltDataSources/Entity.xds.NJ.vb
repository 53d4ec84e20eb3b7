' Holds plain data classes whose public properties are turned into XML text: one for a completed
' order with billing, delivery, payment and timestamp fields, one for a forgotten-password
' message, and one for a registration. The caller fills the properties and then calls that class's
' own Serialize, which hands the whole object to XmlSerializer and returns the resulting string.
' The classes share no state and need no call order beyond filling before serializing.
Namespace Entities.XsltDataSources

  ''' <summary>
  ''' Billing and delivery fields sit side by side, with IsCompany and IsDeliveryAddressDifferent as
  ''' flags. XmlSerializer leaves out string properties that are Nothing but always writes Boolean
  ''' and numeric ones, so the XML shape depends on which strings were filled.
  ''' </summary>
  Public Class PaymentGatewayComplete

    Public Property OrderNumber As String
    Public Property Salutation As String
    Public Property BillingCompanyName As String
    Public Property BillingFirstName As String
    Public Property BillingLastName As String
    Public Property BillingStreet As String
    Public Property BillingCity As String
    Public Property BillingZipCode As String
    Public Property BillingState As String
    Public Property IsCompany As Boolean
    Public Property BillingCompanyID As String
    Public Property BillingCompanyVATNumber As String
    Public Property BillingCompanyForeignVATNumber As String
    Public Property IsDeliveryAddressDifferent As Boolean
    Public Property DeliveryCompanyName As String
    Public Property DeliveryName As String
    Public Property DeliveryStreet As String
    Public Property DeliveryCity As String
    Public Property DeliveryZipCode As String
    Public Property DeliveryState As String
    Public Property PhoneNumber As String
    Public Property Email As String
    Public Property TransportMethod As String
    Public Property IsZasilkovna As Boolean
    Public Property TransportZasilkovna As String
    Public Property Notes As String
    Public Property OrderProductsNotOnStock As Boolean
    Public Property FinalDocumentTypeName As String
    Public Property OrderTypeName As String
    Public Property PaymentTypeName As String
    Public Property IWantToRegister As Boolean
    Public Property CustomOrderNumber As String
    Public Property IsHeurekaOverenoConfirmed As Boolean
    Public Property CurrencyCode As String
    ''' <summary>
    ''' The date and time are stored as separate integers, not one DateTime, so each part becomes
    ''' its own element. Nothing here reads the clock, so the caller must set them.
    ''' </summary>
    Public Property CurrentDayOfWeek As Integer
    Public Property CurrentDay As Integer
    Public Property CurrentMonth As Integer
    Public Property CurrentYear As Integer
    Public Property CurrentHour As Integer
    Public Property CurrentMinute As Integer
    Public Property PaymentGatewayReopenLink As String
    Public Property TotalPrice As Double

    ''' <summary>
    ''' Builds an XmlSerializer for the runtime type and writes this instance into a StringWriter.
    ''' Because the writer is string-based, the XML declaration names utf-16 as the encoding.
    ''' </summary>
    Public Function Serialize() As String

      Dim xsSubmit As New System.Xml.Serialization.XmlSerializer(Me.GetType)

      Using sww As New System.IO.StringWriter

        xsSubmit.Serialize(sww, Me)

        Return sww.ToString

      End Using

    End Function

  End Class

  ''' <summary>
  ''' Carries only a user name and a password, and serializes them the same way as the order class.
  ''' </summary>
  Public Class ForgottenPassword

    Public Property UserName As String
    Public Property Password As String

    Public Function Serialize() As String

      Dim xsSubmit As New System.Xml.Serialization.XmlSerializer(Me.GetType)

      Using sww As New System.IO.StringWriter

        xsSubmit.Serialize(sww, Me)

        Return sww.ToString

      End Using

    End Function

  End Class

  ''' <summary>
  ''' Uses its own field names, such as Phone, Note and CompanyVATNumber2, which differ from the
  ''' order class, so the two XML shapes are not interchangeable.
  ''' </summary>
  Public Class Registration

    Public Property UserName As String
    Public Property IsCompany As Boolean
    Public Property Name As String
    Public Property Street As String
    Public Property City As String
    Public Property ZipCode As String
    Public Property State As String
    Public Property CompanyIdentificationNumber As String
    Public Property CompanyVATNumber As String
    Public Property CompanyVATNumber2 As String
    Public Property IsShippingAddressDifferent As Boolean
    Public Property DeliveryName As String
    Public Property DeliveryStreet As String
    Public Property DeliveryCity As String
    Public Property DeliveryZipCode As String
    Public Property DeliveryState As String
    Public Property Email As String
    Public Property Phone As String
    Public Property Note As String
    Public Property TransportName As String

    Public Function Serialize() As String

      Dim xsSubmit As New System.Xml.Serialization.XmlSerializer(Me.GetType)

      Using sww As New System.IO.StringWriter

        xsSubmit.Serialize(sww, Me)

        Return sww.ToString

      End Using

    End Function

  End Class

End Namespace
