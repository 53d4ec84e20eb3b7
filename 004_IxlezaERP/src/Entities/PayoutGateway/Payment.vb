' Lists the states a payout-gateway payment can be in, and each state carries a Czech Description
' text for display.
Namespace Entities.PayoutGateway
    Public Class Payment
        Public Enum Status
            <System.ComponentModel.Description("(nenastaveno)")>
            [_NA] = -1
            <System.ComponentModel.Description("Založeno")>
            processing = 1
            <System.ComponentModel.Description("Vyžaduje dodatečnou autorizaci")>
            requires_capture = 2
            ''' <summary>
            ''' successed, successfull and succeeded carry the same description text, so a display
            ''' built from Description shows them the same way; code that needs to tell them apart
            ''' must compare the enum values.
            ''' </summary>
            <System.ComponentModel.Description("Zaplaceno")>
            successed = 3
            <System.ComponentModel.Description("Vypršela platnost")>
            expired = 4
            <System.ComponentModel.Description("Čeká na ověření platební karty")>
            pending = 5
            <System.ComponentModel.Description("Zaplaceno")>
            successfull = 6
            <System.ComponentModel.Description("Transakce selhala")>
            failed = 7
            <System.ComponentModel.Description("Refundováno")>
            refunded = 8
            <System.ComponentModel.Description("Vytvořen bankovní převod")>
            in_transit = 9
            <System.ComponentModel.Description("Transakce zpracována")>
            avaiable = 10
            <System.ComponentModel.Description("Zaplaceno")>
            succeeded = 11
        End Enum
    End Class
End Namespace
