' Records one confirmation of consent for marketing purposes under GDPR, with its time, the IP
' address it came from and the request headers kept as a single string; the constructor fills all
' four properties.
Imports Ixleza.ElvaLia.Culture
Namespace Entities
Public Class GDPRMarketingPurposesConfirmation

    Public Property ID As Integer
    Public Property ConfirmationDate As Date
    Public Property FromIP As String
    Public Property Headers As String

    Public Sub New(ByVal id As Integer, ByVal confirmationDate As Date, ByVal fromIP As String, ByVal headers As String)

        Me.ID = id
        Me.ConfirmationDate = confirmationDate
        Me.FromIP = fromIP
        Me.Headers = headers
    End Sub
End Class
End Namespace
