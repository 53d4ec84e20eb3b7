' GoPay payment states 0 to 7 with Czech Description labels, plus _NA at -1, which is shown as
' three dashes. Created is 0, so a field never assigned reads as Created.
Imports System.ComponentModel

Namespace Payments
Public Enum GoPayPaymentState
    <Description("---")>
    _NA = -1

    <Description("Založeno")>
    Created = 0

    <Description("Vybrána platební metoda")>
    PaymentMethodChosen = 1

    <Description("Zaplaceno")>
    Paid = 2

    <Description("Předautorizováno")>
    Authorized = 3

    <Description("Zrušeno")>
    Canceled = 4

    <Description("Vypršela platnost")>
    Timeouted = 5

    <Description("Refundováno")>
    Refunded = 6

    <Description("Částečně refundováno")>
    PartiallyRefunded = 7

End Enum
End Namespace
