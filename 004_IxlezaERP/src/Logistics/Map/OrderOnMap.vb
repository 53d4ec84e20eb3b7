' Describes one order shown on a map. The defaults mark an unset order: ID -1, empty number,
' DateTime.MinValue, zero price, and Nothing for Recipient and Transport.
Namespace Logistics.Map
    Public Class OrderOnMap
        Public Property ID As Integer = -1

        Public Property Number As String = ""

        Public Property DateInserted As DateTime = DateTime.MinValue
        Public Property TotalPrice As Decimal = Decimal.Zero

        Public Property Recipient As RecipientOnMap = Nothing
        Public Property Transport As TransportOnMap = Nothing

    End Class
End Namespace
