Imports Ixleza.ERP.Payments

Public Class PaymentTests

    <Fact>
    Public Sub OnlyMarkedMethodsAreForWireTransferCustomers()
        ' Transfer and Voucher are marked for wire transfer customers only; Cash and DeliveryCash
        ' are not.
        Assert.True(Payment.PaymentForWireTransferCustomerOnly(PaymentMethods.Transfer))
        Assert.True(Payment.PaymentForWireTransferCustomerOnly(PaymentMethods.Voucher))
        Assert.False(Payment.PaymentForWireTransferCustomerOnly(PaymentMethods.Cash))
        Assert.False(Payment.PaymentForWireTransferCustomerOnly(PaymentMethods.DeliveryCash))
    End Sub

End Class
