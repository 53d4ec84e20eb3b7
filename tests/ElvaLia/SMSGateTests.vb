Imports Ixleza.ElvaLia.Communication
Imports Ixleza.ElvaLia.Communication.SMS

Public Class SMSGateTests

    ' The ERP's SMS service derives from SMSGate the same way.
    Private Class Gate : Inherits SMSGate
        Public Sub New(Token As String)
            ' The arguments 7 and "Ixleza" come back as application_id and sender_id_value in the
            ' request body. With "00420" in place, an empty prefix still yields a number that
            ' starts with 420.
            MyBase.New(Token, 7, "Ixleza", "00420")
        End Sub
        Public Function Send(Prefix As String, Phone As String, Text As String) As Response
            ' Send only forwards to SendMessage, so the calls below go through the base class's
            ' own path.
            Return SendMessage(Prefix, Phone, Text)
        End Function
    End Class

    <Fact>
    Public Sub SendsAnSmsThroughTheGateway()
        ' This responder ignores the request body and always answers with an accepted status.
        ' Server.Bodies records every body that was posted.
        Using Server As New LocalHttp(Function(Body) "{""data"":{""status"":""accepted"",""sms_id"":""x1""}}")
            ' GatewayAddress is set on the class, not on an instance, so every test that sends
            ' must point it at its own server first.
            SMSGate.GatewayAddress = Server.Url
            Dim Reply = New Gate("token").Send("", "601 123 456", "Zásilka č. 5 je připravena")
            Assert.Equal(SMSGateResponseCode.Success, Reply.StatusCode)
            Assert.Equal("", Reply.ErrorDetails)
            Dim Sent = Newtonsoft.Json.Linq.JObject.Parse(Server.Bodies.Single())
            ' Traced values: the empty prefix falls back to the default "00420", whose leading
            ' zeros are dropped, and the spaces in "601 123 456" are removed, giving 420601123456.
            ' The text loses its diacritics, so "Zásilka č." becomes "Zasilka c.".
            Assert.Equal({"7", "token", "420601123456", "Zasilka c. 5 je pripravena", "Ixleza"},
                         {Sent("application_id"), Sent("application_token"), Sent("number"), Sent("text"), Sent("sender_id_value")}.Select(Function(V) V.ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub RefusedBrokenAndUninitialized()
        ' The reply depends on the posted body. A body containing "421" gets a "rejected" status,
        ' and any other body gets an error object with no data.
        Using Server As New LocalHttp(Function(Body) If(Body.Contains("421"), "{""data"":{""status"":""rejected""}}", "{""error"":""bad token""}"))
            SMSGate.GatewayAddress = Server.Url
            ' With an explicit +421 the default prefix is not added. The plus sign and the spaces
            ' are stripped, giving 421900111222.
            Dim Refused = New Gate("token").Send("", "+421 900 111 222", "x")
            Assert.Equal(SMSGateResponseCode.APIErr, Refused.StatusCode)
            Assert.Equal("rejected", Refused.ErrorDetails)
            ' The match includes the space after the colon, so it depends on how the request JSON
            ' is formatted.
            Assert.Contains("""number"": ""421900111222""", Server.Bodies(0))

            ' This body lacks "421", so the server answers with the error object, which maps to
            ' SysErr rather than APIErr.
            Assert.Equal(SMSGateResponseCode.SysErr, New Gate("token").Send("00420", "601123456", "x").StatusCode)
            Assert.Equal(SMSGateResponseCode.InitErr, New Gate("").Send("", "601123456", "x").StatusCode)
            ' Only two bodies arrived, so the empty-token gate returned InitErr without posting
            ' anything.
            Assert.Equal(2, Server.Bodies.Count)
        End Using
    End Sub

End Class
