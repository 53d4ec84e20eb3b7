' Sends SMS through the inherited gateway, configured from global settings.
Namespace Communication.SMS
Public Class Service
    Inherits NSCore.Communication.SMS.SMSGate

#Region "Constructors"

    ''' <summary>
    ''' The configured token, app ID and sender name, plus the phone prefix of the headquarters'
    ''' country, are read once when the service is built.
    ''' </summary>
    Public Sub New()
        MyBase.New(
                Config.Configuration(Of Config.[Global].Communication.SMSGate).O.AppToken,
                Config.Configuration(Of Config.[Global].Communication.SMSGate).O.AppID,
                Config.Configuration(Of Config.[Global].Communication.SMSGate).O.SenderName,
                CType(Company.Headquarters.Country, NSCore.Culture.CountryInfoAttribute).PhonePrefix)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns a new Response that carries only the gateway's status code and error details.
    ''' </summary>
    Public Function Send(msg As Message) As Response
        Dim Res = MyBase.SendMessage(msg.Prefix, msg.Phone, msg.Text)
        Return New Response With {.StatusCode = Res.StatusCode, .ErrorDetails = Res.ErrorDetails}

    End Function

#End Region

End Class
End Namespace
