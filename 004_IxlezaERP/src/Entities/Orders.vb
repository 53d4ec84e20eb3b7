' Wraps a list of OrderItem objects for data-contract serialization and holds the enumerations
' used to classify orders, payment kinds and GoPay payment methods. Only Items is marked as a data
' member.
Imports Ixleza.ERP.Entities

Namespace Entities

    <Runtime.Serialization.DataContract()>
    Public Class Orders
        <Runtime.Serialization.DataMember()>
        Public Property Items As List(Of OrderItem)

        ''' <summary>
        ''' DataContractSerializer does not run constructors when it deserializes, so Items is only
        ''' certain to be non-Nothing for instances created with New.
        ''' </summary>
        Public Sub New()
            Items = New List(Of OrderItem)
        End Sub

#Region "Enums"
        ''' <summary>
        ''' The values are explicit and not contiguous, so store and compare them by number, not by
        ''' position.
        ''' </summary>
        Public Enum Types
            <System.ComponentModel.Browsable(False), System.ComponentModel.Description("<N/A>")> _NA = -1
            <System.ComponentModel.Description("Běžná")> Common = 0
            <System.ComponentModel.Description("Skladová")> Stock = 1
            <System.ComponentModel.Description("Skladová (výrobce)")> StockManufacturer = 6
            <System.ComponentModel.Description("Intradenní")> Intraday = 2
            <System.ComponentModel.Description("Osobní")> Personal = 5
            <System.ComponentModel.Description("Výroba")> Manufacturing = 500
        End Enum

        Public Enum PaymentTypes
            _NA = -1
            Cash = 1
            WireTransfer = 2
        End Enum

        ''' <summary>
        ''' There are no explicit values, so the members are numbered 0 through 8 in declaration
        ''' order. Inserting or reordering members changes the numbers already stored.
        ''' </summary>
        Public Enum GoPayPaymentMethods
            <System.ComponentModel.Description("Platební karta")> PaymentCard
            <System.ComponentModel.Description("Bankovní převod")> BankTransfer
            <System.ComponentModel.Description("Premium SMS")> PremiumSms
            <System.ComponentModel.Description("Mplatba")> MPayment
            <System.ComponentModel.Description("Paysafecard")> Paysafecard
            <System.ComponentModel.Description("SuperCASH")> SuperCash
            <System.ComponentModel.Description("GoPay účet")> GoPay
            <System.ComponentModel.Description("PayPal účet")> PayPal
            <System.ComponentModel.Description("Platba bitcoiny")> Bitcoin
        End Enum

#End Region

    End Class

End Namespace
