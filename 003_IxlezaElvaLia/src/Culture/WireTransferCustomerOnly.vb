Namespace Culture
''' <summary>
''' Marker attribute. Payments.Payment.PaymentForWireTransferCustomerOnly (004) returns True for
''' PaymentMethods members that carry it.
''' </summary>
Public Class WireTransferCustomerOnly : Inherits Attribute
End Class
End Namespace
