' Talks to a remote HTTP service about couriers, order statuses, orders, packages and shipping
' labels. Most public calls first check the URL and token state set by the constructor. Each call
' then builds a form-encoded POST body with the token, a method name and JSON parameters, and
' sends it through SendRequest. Replies are JSON that Newtonsoft.Json turns into XML under a Root
' element, which is then read with XPath. Expected problems go through ErrRaised, which stores
' LastErr and raises RaisedError, and the call returns a neutral value; exceptions are mostly
' rethrown. OrderInfoClass collects order data step by step and serializes it for CreateOrder, and
' CourierClass holds one courier code and name.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml

Namespace Transportation.LabelServices

    ''' <summary>
    ''' Marked MustInherit, so it is used through a derived class; every request method below shares
    ''' the three private fields that follow.
    ''' </summary>
    Public MustInherit Class BaseLinker
        ''' <summary>
        ''' Set only by the constructor, and only when both URL and token are non-empty. While it is
        ''' False, every request method except CreatePackage returns early with INIT_FAILED.
        ''' </summary>
        Private iInicialized As Boolean = False
        ''' <summary>
        ''' Parsed into a new Uri on every request, so a malformed value only shows up when a call
        ''' is made.
        ''' </summary>
        Private ServiceURL As String = ""
        ''' <summary>
        ''' Sent URL-encoded as the token form field inside each request body, not as a header.
        ''' </summary>
        Private APIToken As String = ""

        Public Sub New(ServiceURL As String, APIToken As String)
            Try
                Me.ServiceURL = ServiceURL
                Me.APIToken = APIToken

                ' A Nothing argument makes Length throw, and the exception is rethrown. Because
                ' And evaluates both sides, a Nothing token throws even when the URL is empty.
                If ServiceURL.Length > 0 And APIToken.Length > 0 Then
                    iInicialized = True
                Else
                    ' Empty input does not throw: the object is still created but stays
                    ' uninitialized, with LastErr set to INIT_FAILED. Handlers attached after
                    ' construction never see this event, so callers must check Inicialized or
                    ' LastErr instead.
                    ErrRaised(E_BASELINKER_ERRLIST.INIT_FAILED)
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Public Enum E_BASELINKER_ERRLIST
            ''' <summary>
            ''' _NA is only the starting value of LastErr and means no error has been raised yet.
            ''' </summary>
            _NA = -1
            INIT_FAILED = -10
            SERVICE_ERR = -99
            WRONG_REQUEST = -100
            ''' <summary>
            ''' These three names are aliases with the same values as the three above. COMMERR
            ''' equals SERVICE_ERR, INSTERR equals WRONG_REQUEST and MISCONFIG equals INIT_FAILED,
            ''' so a received code cannot tell them apart.
            ''' </summary>
            COMMERR = SERVICE_ERR
            INSTERR = WRONG_REQUEST
            MISCONFIG = INIT_FAILED
        End Enum

        ''' <summary>
        ''' Written only by ErrRaised and never cleared, so after a later successful call it still
        ''' reports the most recent failure.
        ''' </summary>
        Private iLastErr As E_BASELINKER_ERRLIST = E_BASELINKER_ERRLIST._NA

        Public Event RaisedError(errCode As E_BASELINKER_ERRLIST)
        Public ReadOnly Property Inicialized As Boolean
            Get
                Return iInicialized
            End Get
        End Property

        Public ReadOnly Property LastErr As E_BASELINKER_ERRLIST
            Get
                Return iLastErr
            End Get
        End Property
        ''' <summary>
        ''' Public, so callers and derived classes can report errors through the same channel. The
        ''' code is stored before the event fires, so handlers that read LastErr see the new value.
        ''' </summary>
        Public Sub ErrRaised(err As E_BASELINKER_ERRLIST)
            iLastErr = err
            RaiseEvent RaisedError(err)
        End Sub

        ''' <summary>
        ''' Returns the id of the first account the service lists for a courier code, or 0. Zero
        ''' covers four cases: not initialized, empty code, empty reply, and a reply without an
        ''' accounts/id node. Only the first three raise an error; the last returns 0 silently.
        ''' </summary>
        Public Function GetAccountNo(CourierCode As String) As Integer
            Try
                If Not Inicialized Then
                    ErrRaised(E_BASELINKER_ERRLIST.INIT_FAILED)
                    Return 0
                End If

                ' A Nothing code throws here instead of raising WRONG_REQUEST, and the exception
                ' reaches the caller through the rethrow.
                If CourierCode.Length <= 0 Then
                    ErrRaised(E_BASELINKER_ERRLIST.WRONG_REQUEST)
                    Return 0
                End If

                ' The courier code is quoted and escaped as a JSON string, and the whole JSON is
                ' then URL-encoded. For code dpd, the parameters field becomes
                ' %7B%22courier_code%22%3A%22dpd%22%7D.
                Dim BasicRequest As String = "token=" & WebUtility.UrlEncode(APIToken) & "&method=getCourierAccounts&parameters=" & WebUtility.UrlEncode("{""courier_code"":" & Newtonsoft.Json.JsonConvert.ToString(CourierCode) & "}")
                Dim JSONDataRequest() = Encoding.UTF8.GetBytes(BasicRequest)
                ' Only the URL's length was checked at construction, so a malformed ServiceURL
                ' throws UriFormatException here.
                Dim Uri As Uri = New Uri(ServiceURL)
                Dim serviceReturn As String = SendRequest(Uri, JSONDataRequest, "application/x-www-form-urlencoded", "POST")

                If serviceReturn.Length > 0 Then
                    ' Newtonsoft.Json wraps the JSON reply in a Root element and turns arrays into
                    ' repeated elements named after the property. That is why the paths below
                    ' address /Root/accounts, /Root/couriers and /Root/statuses directly.
                    Dim XmlReturn As String = Newtonsoft.Json.JsonConvert.DeserializeXNode(serviceReturn, "Root").ToString()
                    Dim xml = New XmlDocument()
                    ' XDocument.ToString leaves out the declaration, so one is prepended before
                    ' LoadXml parses the text.
                    If Not XmlReturn.ToUpper().Contains("<?XML") Then
                        XmlReturn = "<?xml version=""1.0"" encoding=""utf-8""?>" & XmlReturn
                    End If
                    xml.LoadXml(XmlReturn)
                    Dim AccNode As String = ""
                    ' If the reply has no accounts/id, SelectSingleNode returns Nothing and
                    ' InnerText throws. The empty catch then leaves AccNode empty, so the method
                    ' returns 0. With several accounts, only the first id in document order is
                    ' used.
                    Try
                        AccNode = xml.SelectSingleNode("/Root/accounts/id").InnerText
                    Catch ex As Exception

                    End Try

                    If AccNode.Length > 0 Then
                        Return AccNode.ToInt32()
                    End If
                    Return 0
                End If

                ' Reached only for an empty reply body; HTTP and JSON failures throw before this
                ' point.
                ErrRaised(E_BASELINKER_ERRLIST.SERVICE_ERR)
                Return 0

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Returns couriers keyed by code and ordered by the default string comparer. An empty list
        ''' comes back when not initialized, when the reply is empty and when the reply lists none,
        ''' so only Inicialized and LastErr tell these cases apart.
        ''' </summary>
        Public Function GetCouriersList() As SortedList(Of String, CourierClass)
            Try
                If Not Inicialized Then
                    ErrRaised(E_BASELINKER_ERRLIST.INIT_FAILED)
                    Return New SortedList(Of String, CourierClass)
                End If

                ' The field here is the singular parameter with an empty value, so the body
                ' carries only the token and the method name.
                Dim BasicRequest As String = "token=" & WebUtility.UrlEncode(APIToken) & "&method=getCouriersList&parameter="
                Dim JSONDataRequest() = Encoding.UTF8.GetBytes(BasicRequest)
                Dim Uri As Uri = New Uri(ServiceURL)
                Dim serviceReturn As String = SendRequest(Uri, JSONDataRequest, "application/x-www-form-urlencoded", "POST")

                If serviceReturn.Length > 0 Then
                    Dim XmlReturn As String = Newtonsoft.Json.JsonConvert.DeserializeXNode(serviceReturn, "Root").ToString()
                    Dim xml = New XmlDocument()
                    If Not XmlReturn.ToUpper().Contains("<?XML") Then
                        XmlReturn = "<?xml version=""1.0"" encoding=""utf-8""?>" & XmlReturn
                    End If
                    xml.LoadXml(XmlReturn)
                    Dim CouriersList As New SortedList(Of String, CourierClass)
                    Dim CourierNodes As XmlNodeList = xml.SelectNodes("/Root/couriers")
                    ' A courier node without a code or name child makes SelectSingleNode return
                    ' Nothing and InnerText throw, which aborts the whole list.
                    For Each Node As XmlNode In CourierNodes
                        Dim CurCode As String = Node.SelectSingleNode("code").InnerText
                        Dim CurName As String = Node.SelectSingleNode("name").InnerText
                        ' For duplicate codes the first name seen is kept, and later entries with
                        ' the same code are skipped.
                        If Not CouriersList.ContainsKey(CurCode) Then
                            Dim Courier As New CourierClass(CurCode, CurName)
                            CouriersList.Add(CurCode, Courier)
                        End If
                    Next

                    Return CouriersList
                End If

                ErrRaised(E_BASELINKER_ERRLIST.SERVICE_ERR)
                Return New SortedList(Of String, CourierClass)

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Follows the same request and parse path as GetCouriersList, but the result is keyed by
        ''' numeric status id.
        ''' </summary>
        Public Function GetOrderStatusList() As SortedList(Of Integer, String)
            Try
                If Not Inicialized Then
                    ErrRaised(E_BASELINKER_ERRLIST.INIT_FAILED)
                    Return New SortedList(Of Integer, String)
                End If

                Dim BasicRequest As String = "token=" & WebUtility.UrlEncode(APIToken) & "&method=getOrderStatusList&parameter="
                Dim JSONDataRequest() = Encoding.UTF8.GetBytes(BasicRequest)
                Dim Uri As Uri = New Uri(ServiceURL)
                Dim serviceReturn As String = SendRequest(Uri, JSONDataRequest, "application/x-www-form-urlencoded", "POST")

                If serviceReturn.Length > 0 Then
                    Dim XmlReturn As String = Newtonsoft.Json.JsonConvert.DeserializeXNode(serviceReturn, "Root").ToString()
                    Dim xml = New XmlDocument()
                    If Not XmlReturn.ToUpper().Contains("<?XML") Then
                        XmlReturn = "<?xml version=""1.0"" encoding=""utf-8""?>" & XmlReturn
                    End If
                    xml.LoadXml(XmlReturn)
                    Dim StatusList As New SortedList(Of Integer, String)
                    Dim StatusesNodes As XmlNodeList = xml.SelectNodes("/Root/statuses")
                    For Each Node As XmlNode In StatusesNodes
                        Dim CurID As String = Node.SelectSingleNode("id").InnerText
                        Dim CurName As String = Node.SelectSingleNode("name").InnerText
                        ' CurID is converted from String to Integer for the key, so id "105"
                        ' becomes key 105. A non-numeric id throws InvalidCastException, which is
                        ' rethrown. For duplicate ids the first name is kept.
                        If Not StatusList.ContainsKey(CurID) Then
                            StatusList.Add(CurID, CurName)
                        End If
                    Next

                    Return StatusList
                End If

                ErrRaised(E_BASELINKER_ERRLIST.SERVICE_ERR)
                Return New SortedList(Of Integer, String)

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Deletes a package at the service and reports the outcome as a Boolean. Unlike the other
        ''' calls, it turns any exception from building, sending or reading into SERVICE_ERR and
        ''' False instead of rethrowing. Empty codes or numbers are sent as they are.
        ''' </summary>
        Public Function RemovePackage(CourierCode As String, PackageNo As String) As Boolean
            Try
                If Not Inicialized Then
                    ErrRaised(E_BASELINKER_ERRLIST.INIT_FAILED)
                    Return False
                End If

                ' Both values are escaped as JSON strings first and then URL-encoded, so quotes or
                ' ampersands inside them stay within the parameters field.
                Dim BasicRequest As String = "token=" & WebUtility.UrlEncode(APIToken) & "&method=deleteCourierPackage&parameters=" & WebUtility.UrlEncode("{""courier_code"":" & Newtonsoft.Json.JsonConvert.ToString(CourierCode) & ",""package_number"":" & Newtonsoft.Json.JsonConvert.ToString(PackageNo) & "}")
                Dim JSONDataRequest() = Encoding.UTF8.GetBytes(BasicRequest)
                Dim Uri As Uri = New Uri(ServiceURL)
                Dim serviceReturn As String = SendRequest(Uri, JSONDataRequest, "application/x-www-form-urlencoded", "POST")

                ' Success is a plain text search of the raw JSON, not a parsed field. The match
                ' must start after index 0; in a reply like {"status":"SUCCESS"} the word starts
                ' at index 11.
                If serviceReturn.Length > 0 AndAlso serviceReturn.IndexOf("SUCCESS") > 0 Then
                    Return True
                Else
                    ErrRaised(E_BASELINKER_ERRLIST.SERVICE_ERR)

                    Return False

                End If
            Catch ex As Exception
                ' A failure raised from inside an event handler here would still propagate, since
                ' this catch holds the only error handling.
                ErrRaised(E_BASELINKER_ERRLIST.SERVICE_ERR)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Collects order fields through four Init methods that can be called in any order and
        ''' repeated, with later calls overwriting. GetOrderRequest reads every field at once, so
        ''' anything never set is still at its default.
        ''' </summary>
        Public Class OrderInfoClass
            Dim iOrderStatusID As Integer
            Dim iUserComment As String
            Dim iCurrencyCode As String
            Dim iPaymentMethod As String
            Dim iPaymentCOD As Boolean
            Dim iPaid As Boolean

            ''' <summary>
            ''' Only these four delivery fields start as empty text and zero; every other String
            ''' field stays Nothing until its Init method runs.
            ''' </summary>
            Dim iDelivery_Method As String = ""
            Dim iDelivery_Price As Decimal = 0.0
            Dim iDelivery_Phone As String = ""
            Dim iDelivery_Email As String = ""
            Dim iDelivery_CompanyName As String
            Dim iDelivery_Address As String
            Dim iDelivery_City As String
            Dim iDelivery_ZIPCode As String
            Dim iDelivery_CountryCode As String

            Dim iPickupPoint_ID As String
            Dim iPickupPoint_Name As String
            Dim iPickupPoint_Address As String
            Dim iPickupPoint_City As String
            Dim iPickupPoint_ZIPCode As String

            Dim iInvoice_CompanyName As String
            Dim iInvoice_VATNo As String
            Dim iInvoice_Address As String
            Dim iInvoice_City As String
            Dim iInvoice_ZipCode As String
            Dim iInvoice_CountryCode As String

            Dim iLoginMarketPlace As String


            Public Sub InitCommon(OrderStatusID As Integer, CurrencyCode As String, PaymentMethod As String, PaymentCOD As Boolean, Paid As Boolean, LoginMarketPlace As String)
                iOrderStatusID = OrderStatusID
                iCurrencyCode = CurrencyCode
                iPaymentMethod = PaymentMethod
                iPaymentCOD = PaymentCOD
                iPaid = Paid
                iLoginMarketPlace = LoginMarketPlace
            End Sub

            Public Sub InitDeliveryInfo(Delivery_Method As String, Delivery_Price As Decimal, Delivery_Phone As String, Delivery_Email As String, Delivery_CompanyName As String, Delivery_Address As String, Delivery_City As String, Delivery_ZIPCode As String, Delivery_CountryCode As String)
                iDelivery_Method = Delivery_Method
                iDelivery_Price = Delivery_Price
                iDelivery_Phone = Delivery_Phone
                iDelivery_Email = Delivery_Email

                iDelivery_CompanyName = Delivery_CompanyName
                iDelivery_Address = Delivery_Address
                iDelivery_City = Delivery_City
                iDelivery_ZIPCode = Delivery_ZIPCode
                iDelivery_CountryCode = Delivery_CountryCode
            End Sub

            ''' <summary>
            ''' The VAT number arrives as a Decimal and is stored as text by implicit conversion, so
            ''' it is later written as a quoted JSON string.
            ''' </summary>
            Public Sub InitInvoicingInfo(Invoice_CompanyName As String, Invoice_VATNo As Decimal, Invoice_Address As String, Invoice_City As String, Invoice_ZipCode As String, Invoice_CountryCode As String)
                iInvoice_CompanyName = Invoice_CompanyName
                iInvoice_VATNo = Invoice_VATNo
                iInvoice_Address = Invoice_Address
                iInvoice_City = Invoice_City
                iInvoice_ZipCode = Invoice_ZipCode
                iInvoice_CountryCode = Invoice_CountryCode
            End Sub

            Public Sub InitPickupPointInfo(PickupPoint_ID As String, PickupPoint_Name As String, PickupPoint_Address As String, PickupPoint_City As String, PickupPoint_ZIPCode As String)
                iPickupPoint_ID = PickupPoint_ID
                iPickupPoint_Name = PickupPoint_Name
                iPickupPoint_Address = PickupPoint_Address
                iPickupPoint_City = PickupPoint_City
                iPickupPoint_ZIPCode = PickupPoint_ZIPCode
            End Sub

            ''' <summary>
            ''' Gives whole seconds since the Unix epoch. The date is converted to UTC, the epoch is
            ''' subtracted and the fraction is dropped, so a moment 90.6 seconds past the epoch
            ''' gives 90.
            ''' </summary>
            Private Function GetUnixDateTime(SourceDate As Date) As Double
                Return Math.Floor((SourceDate.ToUniversalTime() - New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds)
            End Function

            ''' <summary>
            ''' Builds the addOrder JSON by string concatenation each time it is read, and date_add
            ''' uses the current time, so two reads can differ. Text values pass through
            ''' JsonConvert.ToString, which adds quotes and escapes them.
            ''' </summary>
            Public ReadOnly Property GetOrderRequest As String
                Get
                    ' The status id and the COD and paid flags are written as quoted strings, with
                    ' flags as "1" or "0". delivery_price stays empty unless the price is above
                    ' zero, and a decimal comma becomes a dot, so 12,50 becomes "12.50". The
                    ' products array holds one empty object.
                    Return "{
                                        ""order_status_id"": """ & iOrderStatusID & """,
                                        ""date_add"": """ & GetUnixDateTime(Now()).ToString(Globalization.CultureInfo.InvariantCulture) & """,
                                        ""user_comments"": """",
                                        ""admin_comments"": """",
                                        ""phone"": " & Newtonsoft.Json.JsonConvert.ToString(iDelivery_Phone) & ",
                                        ""email"": " & Newtonsoft.Json.JsonConvert.ToString(iDelivery_Email) & ",
                                        ""user_login"": " & Newtonsoft.Json.JsonConvert.ToString(iLoginMarketPlace) & ",
                                        ""currency"": " & Newtonsoft.Json.JsonConvert.ToString(iCurrencyCode) & ",
                                        ""payment_method"": " & Newtonsoft.Json.JsonConvert.ToString(iPaymentMethod) & ",
                                        ""payment_method_cod"": """ & If(iPaymentCOD, "1", "0") & """,
                                        ""paid"": """ & If(iPaid, "1", "0") & """,
                                        ""delivery_method"": " & Newtonsoft.Json.JsonConvert.ToString(iDelivery_Method) & ",
                                        ""delivery_price"": """ & If(iDelivery_Price > 0D, iDelivery_Price.ToString.Replace(",", "."), "") & """,
                                        ""delivery_fullname"": """",
                                        ""delivery_company"": " & Newtonsoft.Json.JsonConvert.ToString(iDelivery_CompanyName) & ",
                                        ""delivery_address"": " & Newtonsoft.Json.JsonConvert.ToString(iDelivery_Address) & ",
                                        ""delivery_city"": " & Newtonsoft.Json.JsonConvert.ToString(iDelivery_City) & ",
                                        ""delivery_postcode"": " & Newtonsoft.Json.JsonConvert.ToString(iDelivery_ZIPCode) & ",
                                        ""delivery_country_code"": " & Newtonsoft.Json.JsonConvert.ToString(iDelivery_CountryCode) & ",
                                        ""delivery_point_id"": " & Newtonsoft.Json.JsonConvert.ToString(iPickupPoint_ID) & ",
                                        ""delivery_point_name"": " & Newtonsoft.Json.JsonConvert.ToString(iPickupPoint_Name) & ",
                                        ""delivery_point_address"": " & Newtonsoft.Json.JsonConvert.ToString(iPickupPoint_Address) & ",
                                        ""delivery_point_postcode"": " & Newtonsoft.Json.JsonConvert.ToString(iPickupPoint_ZIPCode) & ",
                                        ""delivery_point_city"": " & Newtonsoft.Json.JsonConvert.ToString(iPickupPoint_City) & ",
                                        ""invoice_fullname"": """",
                                        ""invoice_company"": " & Newtonsoft.Json.JsonConvert.ToString(iInvoice_CompanyName) & ",
                                        ""invoice_nip"": " & Newtonsoft.Json.JsonConvert.ToString(iInvoice_VATNo) & ",
                                        ""invoice_address"": " & Newtonsoft.Json.JsonConvert.ToString(iInvoice_Address) & ",
                                        ""invoice_city"": " & Newtonsoft.Json.JsonConvert.ToString(iInvoice_City) & ",
                                        ""invoice_postcode"": " & Newtonsoft.Json.JsonConvert.ToString(iInvoice_ZipCode) & ",
                                        ""invoice_country_code"": " & Newtonsoft.Json.JsonConvert.ToString(iInvoice_CountryCode) & ",
                                        ""want_invoice"": ""0"",
                                        ""extra_field_1"": """",
                                        ""extra_field_2"": """",
                                        ""products"": [
                                                        {                                
                                                        }
                                                    ]
                                    }"
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Creates one parcel with the given weight and dimensions for an existing order and
        ''' returns its package number. It returns an empty string with SERVICE_ERR when the reply
        ''' lacks SUCCESS. It skips the Inicialized check, so an empty ServiceURL ends in an
        ''' exception from the Uri constructor.
        ''' </summary>
        Public Function CreatePackage(OrderID As Integer, CourierCode As String, AccountID As String,
                                      PackageWeight As Decimal, Length As Decimal, Width As Decimal,
                                      Height As Decimal) As String
            Try
                ' AccountID is sent trimmed as a bare JSON number when Long.TryParse accepts it,
                ' otherwise as a quoted string: " 42 " gives 42 and "A1" gives "A1". Dimensions
                ' use the current culture's text with commas swapped for dots, so 2,5 becomes 2.5.
                ' order_id is sent quoted.
                Dim ParamString As String = "{
                                        ""order_id"": """ & OrderID & """,
                                        ""courier_code"": " & Newtonsoft.Json.JsonConvert.ToString(CourierCode) & ",
                                        ""account_id"": " & If(Long.TryParse(AccountID, Nothing), AccountID.Trim(), Newtonsoft.Json.JsonConvert.ToString(AccountID)) & ",
                                        ""fields"": [],
                                        ""packages"":[
                                                    {
                                                        ""weight"":" & PackageWeight.ToString.Replace(",", ".") & ",
                                                        ""length"":" & Length.ToString.Replace(",", ".") & ",
                                                        ""width"":" & Width.ToString.Replace(",", ".") & ",
                                                        ""height"":" & Height.ToString.Replace(",", ".") & "
                                                    }
                                                   ]
                                     }"


                Dim BasicRequest As String = "token=" & WebUtility.UrlEncode(APIToken) & "&method=createPackage&parameters=" & WebUtility.UrlEncode(ParamString)
                Dim JSONDataRequest() = Encoding.UTF8.GetBytes(BasicRequest)
                Dim Uri As Uri = New Uri(ServiceURL)
                ' No empty-reply check is made here, so an empty or malformed body ends in an
                ' exception instead of SERVICE_ERR.
                Dim XmlReturn As String = Newtonsoft.Json.JsonConvert.DeserializeXNode(SendRequest(Uri, JSONDataRequest, "application/x-www-form-urlencoded", "POST"), "Root").ToString()
                Dim xml = New XmlDocument()
                If Not XmlReturn.ToUpper().Contains("<?XML") Then
                    XmlReturn = "<?xml version=""1.0"" encoding=""utf-8""?>" & XmlReturn
                End If
                xml.LoadXml(XmlReturn)
                ' InnerXml is the whole document text, so SUCCESS can match inside element names
                ' as well as values. A package_number node must then exist, or InnerText throws
                ' and the exception is rethrown.
                If xml.InnerXml.ToString.Contains("SUCCESS") Then
                    Return xml.SelectSingleNode("/Root/package_number").InnerText.ToString.Trim
                Else
                    ErrRaised(E_BASELINKER_ERRLIST.SERVICE_ERR)
                    Return ""
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' A mutable pair of courier code and name built by GetCouriersList. Changing Code after
        ''' the object is in the list does not change its key there.
        ''' </summary>
        Public Class CourierClass
            Sub New(Code As String, Name As String)
                iCode = Code
                iName = Name
            End Sub
            Dim iCode As String = ""
            Dim iName As String = ""
            Public Property Code As String
                Get
                    Return iCode
                End Get
                Set(value As String)
                    iCode = value
                End Set
            End Property

            Public Property Name As String
                Get
                    Return iName
                End Get
                Set(value As String)
                    iName = value
                End Set
            End Property
        End Class

        ''' <summary>
        ''' Fetches a package's label and returns the bytes decoded from Base64. It returns Nothing
        ''' when not initialized or when the reply lacks SUCCESS.
        ''' </summary>
        Public Function GetLabel(PackageNo As String, CurrierCode As String) As Byte()
            Try
                If Not Inicialized Then
                    ErrRaised(E_BASELINKER_ERRLIST.INIT_FAILED)
                    Return Nothing
                End If

                Dim ParamString As String = "{
                                            ""courier_code"": " & Newtonsoft.Json.JsonConvert.ToString(CurrierCode) & ",
                                            ""package_number"": " & Newtonsoft.Json.JsonConvert.ToString(PackageNo) & "
                                        }"
                Dim BasicRequest As String = "token=" & WebUtility.UrlEncode(APIToken) & "&method=getLabel&parameters=" & WebUtility.UrlEncode(ParamString)
                Dim JSONDataRequest() = Encoding.UTF8.GetBytes(BasicRequest)
                Dim Uri As Uri = New Uri(ServiceURL)
                Dim XmlReturn As String = Newtonsoft.Json.JsonConvert.DeserializeXNode(SendRequest(Uri, JSONDataRequest, "application/x-www-form-urlencoded", "POST"), "Root").ToString()
                Dim xml = New XmlDocument()
                If Not XmlReturn.ToUpper().Contains("<?XML") Then
                    XmlReturn = "<?xml version=""1.0"" encoding=""utf-8""?>" & XmlReturn
                End If
                xml.LoadXml(XmlReturn)
                ' InnerText joins only text content, so here SUCCESS must appear as a value rather
                ' than an element name. A label that is not valid Base64 makes FromBase64String
                ' throw.
                If xml.InnerText.Contains("SUCCESS") Then
                    Return Convert.FromBase64String(xml.SelectSingleNode("/Root/label").InnerText)
                Else
                    ErrRaised(E_BASELINKER_ERRLIST.SERVICE_ERR)
                    Return Nothing
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Sends the JSON from OrderInfo.GetOrderRequest and returns the new order id. It returns
        ''' -1 when not initialized or when the reply lacks SUCCESS. A Nothing OrderInfo throws when
        ''' GetOrderRequest is read.
        ''' </summary>
        Public Function CreateOrder(OrderInfo As OrderInfoClass) As Integer
            Try
                If Not Inicialized Then
                    ErrRaised(E_BASELINKER_ERRLIST.INIT_FAILED)
                    Return -1
                End If

                Dim ParamString As String = OrderInfo.GetOrderRequest
                Dim BasicRequest As String = "token=" & WebUtility.UrlEncode(APIToken) & "&method=addOrder&parameters=" & WebUtility.UrlEncode(ParamString)
                Dim JSONDataRequest() = Encoding.UTF8.GetBytes(BasicRequest)
                Dim Uri As Uri = New Uri(ServiceURL)
                Dim XmlReturn As String = Newtonsoft.Json.JsonConvert.DeserializeXNode(SendRequest(Uri, JSONDataRequest, "application/x-www-form-urlencoded", "POST"), "Root").ToString()
                Dim xml = New XmlDocument()
                If Not XmlReturn.ToUpper().Contains("<?XML") Then
                    XmlReturn = "<?xml version=""1.0"" encoding=""utf-8""?>" & XmlReturn
                End If
                xml.LoadXml(XmlReturn)
                If xml.InnerText.Contains("SUCCESS") Then
                    ' The id text is converted to Integer on return, so "1234" gives 1234. A
                    ' missing order_id node throws, and the exception is rethrown.
                    Return xml.SelectSingleNode("/Root/order_id").InnerText
                Else
                    ErrRaised(E_BASELINKER_ERRLIST.SERVICE_ERR)
                    Return -1
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Transport shared by every request method: it writes the body with a fixed ContentLength
        ''' and reads the whole reply as text. Errors reach the caller, including HTTP error
        ''' statuses, which GetResponse reports as WebException.
        ''' </summary>
        Private Function SendRequest(ByVal uri As System.Uri, ByVal jsonDataBytes() As Byte, ByVal contentType As String, ByVal method As String) As String
            Try
                Dim req As WebRequest = WebRequest.Create(uri)

                ' ContentLength must equal the number of bytes written, which is why callers pass
                ' the UTF-8 byte array rather than the string.
                req.ContentLength = jsonDataBytes.Length
                req.ContentType = contentType
                req.Method = method

                Using stream = req.GetRequestStream()
                    stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
                    ' The request body is complete before GetResponse is called, which sends the
                    ' request and waits for the reply.
                    stream.Close()
                    Using reader = New StreamReader(req.GetResponse.GetResponseStream)
                        Return reader.ReadToEnd()
                    End Using
                End Using
            Catch ex As Exception
                Throw ex
            End Try
        End Function
    End Class


End Namespace
