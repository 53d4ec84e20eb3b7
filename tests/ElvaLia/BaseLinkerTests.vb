Imports System.Net
Imports Newtonsoft.Json.Linq
Imports Ixleza.ElvaLia.Transportation.LabelServices

Public Class BaseLinkerTests

    ' The ERP's BaseLinker client derives from this class the same way.
    Private Class Linker : Inherits BaseLinker
        Public Sub New(ServiceURL As String, APIToken As String)
            MyBase.New(ServiceURL, APIToken)
        End Sub
    End Class

    Private Shared Function Field(Body As String, Name As String) As String
        ' Splits a form-encoded body on "&", takes the first pair whose key is exactly Name and
        ' URL-decodes its value. The trailing "=" stops a longer key with the same start from
        ' matching. Gives Nothing when the key is absent.
        Return Body.Split("&"c).Where(Function(P) P.StartsWith(Name & "=")).Select(Function(P) WebUtility.UrlDecode(P.Substring(Name.Length + 1))).FirstOrDefault()
    End Function

    ''' <summary>
    ''' The answers of the BaseLinker API, by the method named in the posted form.
    ''' </summary>
    Private Shared Function Answer(Body As String) As String
        ' Any method not listed falls through to an ERROR status, so an unexpected call shows up
        ' as a service error.
        Select Case Field(Body, "method")
            Case "getCourierAccounts" : Return "{""status"":""SUCCESS"",""accounts"":[{""id"":5,""name"":""Main""},{""id"":6,""name"":""Other""}]}"
            Case "getCouriersList" : Return "{""status"":""SUCCESS"",""couriers"":[{""code"":""dpd"",""name"":""DPD""},{""code"":""gls"",""name"":""GLS""}]}"
            ' The ids come in the order 2, 1, so the later check for the values New, Sent shows
            ' the client does not keep the answer's order.
            Case "getOrderStatusList" : Return "{""status"":""SUCCESS"",""statuses"":[{""id"":2,""name"":""Sent""},{""id"":1,""name"":""New""}]}"
            Case "createPackage" : Return "{""status"":""SUCCESS"",""package_id"":11,""package_number"":""PN123""}"
            ' The label is the Base64 text of the bytes "%PDF", and GetLabel must decode it back
            ' to those bytes.
            Case "getLabel" : Return "{""status"":""SUCCESS"",""extension"":""pdf"",""label"":""" & Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("%PDF")) & """}"
            Case "deleteCourierPackage" : Return "{""status"":""SUCCESS""}"
            Case "addOrder" : Return "{""status"":""SUCCESS"",""order_id"":987}"
        End Select
        Return "{""status"":""ERROR"",""error_code"":""ERROR_UNKNOWN_METHOD""}"
    End Function

    <Fact>
    Public Sub AccountsCouriersStatusesPackagesLabelsAndOrders()
        ' Each client call is one request, so Server.Bodies follows the call order: body 0 is
        ' getCourierAccounts, body 3 is createPackage and body 6 is addOrder, and these are
        ' inspected below.
        Using Server As New LocalHttp(AddressOf Answer)
            Dim Client As New Linker(Server.Url, "secret")
            ' Of the two accounts in the answer, the test expects the id of the first, 5.
            Assert.Equal(5, Client.GetAccountNo("dpd"))
            Assert.Equal({"dpd", "gls"}, Client.GetCouriersList().Keys)
            Assert.Equal({"New", "Sent"}, Client.GetOrderStatusList().Values)
            ' The account is given as the string "5", yet the account_id check below expects it
            ' sent as a JSON integer. A non-numeric account such as "main" stays a string.
            Assert.Equal("PN123", Client.CreatePackage(15, "dpd", "5", 1.5D, 30, 20, 10))
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(Client.GetLabel("PN123", "dpd")))
            Assert.True(Client.RemovePackage("dpd", "PN123"))
            Dim Order As New BaseLinker.OrderInfoClass
            Order.InitCommon(1, "CZK", "cod", True, False, "shop")
            Order.InitDeliveryInfo("dpd", 0D, "+420601123456", "a@example.test", "Firma", "Ulice 1", "Praha", "11000", "CZ")
            ' Before and After bracket CreateOrder in Unix seconds, so date_add must carry the
            ' time of the call.
            Dim Before = DateTimeOffset.UtcNow.ToUnixTimeSeconds()
            Assert.Equal(987, Client.CreateOrder(Order))
            Dim After = DateTimeOffset.UtcNow.ToUnixTimeSeconds()
            ' After a run of successful calls, LastErr must still be _NA.
            Assert.Equal(BaseLinker.E_BASELINKER_ERRLIST._NA, Client.LastErr)

            ' The API token goes into every request body as the token field.
            Assert.All(Server.Bodies, Sub(B) Assert.Equal("secret", Field(B, "token")))
            Assert.Equal("{""courier_code"":""dpd""}", Field(Server.Bodies(0), "parameters"))
            Dim Package = JObject.Parse(Field(Server.Bodies(3), "parameters"))
            Assert.Equal({"15", "5", "1.5"}, {Package("order_id"), Package("account_id"), Package("packages")(0)("weight")}.Select(Function(V) V.ToString()))
            Assert.Equal(JTokenType.Integer, Package("account_id").Type)
            Dim Sent = JObject.Parse(Field(Server.Bodies(6), "parameters"))
            ' payment_method_cod is expected as 1 rather than a JSON true. These values are
            ' compared through ToString, so their JSON types are not checked here.
            Assert.Equal({"1", "CZK", "1", "Praha"}, {Sent("payment_method_cod"), Sent("currency"), Sent("order_status_id"), Sent("delivery_city")}.Select(Function(V) V.ToString()))
            Assert.Equal({"cod", "dpd"}, {Sent("payment_method"), Sent("delivery_method")}.Select(Function(V) V.ToString()))
            Assert.InRange(Long.Parse(Sent("date_add").ToString(), Globalization.CultureInfo.InvariantCulture), Before, After)
        End Using
    End Sub

    <Fact>
    Public Sub ServiceErrorsAndMissingSettings()
        ' The accounts method gets Nothing, which LocalHttp turns into a 500 reply. Every other
        ' method gets an ERROR status with no error code.
        Using Server As New LocalHttp(Function(Body) If(Body.Contains("getCourierAccounts"), Nothing, "{""status"":""ERROR""}"))
            Dim Client As New Linker(Server.Url, "secret")
            ' Against an ERROR answer, CreatePackage returns an empty string and sets SERVICE_ERR.
            ' Body 0 below shows that "main" was sent as a string, with no accounts request made
            ' first.
            Assert.Equal("", Client.CreatePackage(1, "dpd", "main", 1, 1, 1, 1))
            Assert.Equal(BaseLinker.E_BASELINKER_ERRLIST.SERVICE_ERR, Client.LastErr)
            ' Each method has its own failure value: Nothing for a label, -1 for an order, False
            ' for a removal and an empty courier list.
            Assert.Null(Client.GetLabel("PN", "dpd"))
            Assert.Equal(-1, Client.CreateOrder(New BaseLinker.OrderInfoClass))
            Assert.False(Client.RemovePackage("dpd", "PN"))
            Assert.Empty(Client.GetCouriersList())
            Assert.Equal(JTokenType.String, JObject.Parse(Field(Server.Bodies(0), "parameters"))("account_id").Type)
            ' Unlike an ERROR status, the 500 reply reaches the caller as a WebException.
            Assert.Throws(Of WebException)(Sub() Client.GetAccountNo("dpd"))
        End Using

        ' An empty service URL leaves the client uninitialized with INIT_FAILED, and calls then
        ' return 0 or -1 instead of throwing.
        Dim Unset As New Linker("", "secret")
        Assert.False(Unset.Inicialized)
        Assert.Equal(BaseLinker.E_BASELINKER_ERRLIST.INIT_FAILED, Unset.LastErr)
        Assert.Equal(0, Unset.GetAccountNo("dpd"))
        Assert.Equal(-1, Unset.CreateOrder(New BaseLinker.OrderInfoClass))
    End Sub

End Class
