' Proforma invoice states: 1 created, 2 paid, and -1 for _NA, labelled with three dashes.
Imports System.ComponentModel

Namespace Payments
Public Enum PayBeforePaymentState
    <Description("---")>
    _NA = -1

    <Description("Zálohová faktura je vytvořena")>
    ProformaInvoiceCreated = 1

    <Description("Zálohová faktura je zaplacena")>
    ProformaInvoiceIsPaid = 2
End Enum
End Namespace
