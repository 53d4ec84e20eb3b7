' Sends SMS text messages through an HTTP JSON gateway at GatewayAddress. A subclass passes the
' token, ID, sender name and default prefix to the protected constructor, then calls SendMessage.
' SendMessage normalizes the number, strips diacritics from the text, posts a JSON request and
' maps the returned status into a Response. Failures come back as Response statuses, not as
' exceptions.
Imports System.Text
Imports Newtonsoft.Json

Namespace Communication.SMS

    Public MustInherit Class SMSGate

        Implements IDisposable

        Private iAppToken As String = ""
        Private iAppID As Integer = -1
        Private iSenderName As String = ""
        Private iInitialized As Boolean = False
        ''' <summary>
        ''' Used instead of an empty caller-supplied prefix when a number is not already in 00 form.
        ''' </summary>
        Private DefaultPrefix As String = ""

        ''' <summary>
        ''' The gateway's address; a setting, so a run can point it at another server.
        ''' </summary>
        Public Shared Property GatewayAddress As String = "https://portal.bulkgate.com/api/1.0/advanced/transactional"

        Protected Sub New(ByVal AppToken As String, ByVal AppID As Integer, ByVal SenderName As String, ByVal DefaultPrefix As String)
            Me.iAppToken = AppToken
            Me.iAppID = AppID
            Me.iSenderName = SenderName
            Me.DefaultPrefix = DefaultPrefix
            ' The token and sender name must be non-empty and the ID positive. Otherwise the
            ' instance stays uninitialized and SendMessage returns InitErr without contacting the
            ' gateway.
            If iAppToken.Length > 0 And iAppID > 0 And iSenderName.Length > 0 Then iInitialized = True
        End Sub

        Protected ReadOnly Property Initialized As Boolean
            Get
                Return Me.iInitialized
            End Get
        End Property

        Private Function ConvertPhoneNumber(ByVal PhonePrefix As String, ByVal InputPhoneNum As String, ByVal RemoveLeadingZeros As Boolean) As String
            Dim ReturnVal As String = ""
            Dim tmp As String = ""
            Try
                ' Plus becomes 00 and separators are dropped before extraction, so +44 20 enters
                ' extraction as 004420.
                tmp = TypeExtensions.ExtractNumbers((InputPhoneNum & "").ToString.Replace("+", "00").Replace(",", "").Replace(".", "").Replace(" ", "").Trim, False)
                ' Numbers already in 00 form keep their own country code. Others get the caller's
                ' prefix, or DefaultPrefix if that is empty: 123456 with prefix 0049 becomes
                ' 0049123456.
                If Not tmp.StartsWith("00") Then
                    If PhonePrefix.Length > 0 Then
                        ReturnVal = PhonePrefix & tmp
                    Else
                        ReturnVal = Me.DefaultPrefix & tmp
                    End If
                Else
                    ReturnVal = tmp
                End If
                ' Strips only the first two zeros, so 0049123456 becomes 49123456.
                If RemoveLeadingZeros AndAlso ReturnVal.StartsWith("00") Then ReturnVal = ReturnVal.Substring(2)
                ' If normalization leaves nothing, the raw input is returned unchanged.
                If ReturnVal.Length <= 0 Then ReturnVal = InputPhoneNum
                Return ReturnVal
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Private Function RemoveDiacritics(ByVal InputText As String) As String
            Try
                ' FormD splits accented letters into a base letter plus combining marks, the marks
                ' are dropped, and FormC recomposes the rest, so é becomes e.
                Return New String(InputText.Normalize(NormalizationForm.FormD).Where(Function(C) Globalization.CharUnicodeInfo.GetUnicodeCategory(C) <> Globalization.UnicodeCategory.NonSpacingMark).ToArray()).Normalize(NormalizationForm.FormC)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Protected Function SendMessage(ByVal PhonePrefix As String, ByVal PhoneNumber As String, ByVal Message As String) As Response
            Dim reply As New Response
            Try
                If Not iInitialized Then
                    reply.StatusCode = SMSGateResponseCode.InitErr
                    Return reply
                End If
                Dim Prefix As String = ConvertPhoneNumber(PhonePrefix, PhoneNumber, True)
                Using webtransmitter As New System.Net.WebClient
                    ' SecurityProtocol is process-wide, so this setting also applies to
                    ' connections the process opens afterwards.
                    System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12
                    webtransmitter.Headers.Add(Net.HttpRequestHeader.ContentType, "application/json")
                    webtransmitter.Headers.Add(Net.HttpRequestHeader.CacheControl, "no-cache")
                    ' Only text is escaped, by JsonConvert.ToString, which also adds its quotes.
                    ' The other values go between literal quotes, and application_id is sent as a
                    ' string.
                    Dim DataString As String = "{
                                            ""application_id"": """ & CStr(iAppID) & """, 
                                            ""application_token"": """ & iAppToken & """, 
                                            ""number"": """ & Prefix & """, 
                                            ""text"": " & JsonConvert.ToString(RemoveDiacritics(Message)) & ", 
                                            ""sender_id"": ""gText"",
                                            ""sender_id_value"": """ & iSenderName & """,
                                            ""unicode"": true,
                                            ""flash"": false
                                         }"
                    Dim responsetext = webtransmitter.UploadString(GatewayAddress, DataString)
                    ' Converting the JSON reply to XML lets the XPath data/status reach the
                    ' status. A reply without that node makes InnerText throw, which ends in
                    ' SysErr.
                    Dim doc = JsonConvert.DeserializeXmlNode(responsetext)
                    Dim Answer = doc.SelectSingleNode("data/status").InnerText
                    ' Only the exact, case-sensitive text accepted counts as success; any other
                    ' status is returned as the error detail.
                    If Answer = "accepted" Then
                        reply.StatusCode = SMSGateResponseCode.Success
                    Else
                        reply.StatusCode = SMSGateResponseCode.APIErr
                        reply.ErrorDetails = Answer
                    End If
                End Using
                Return reply
            Catch ex As Exception
                reply.ErrorDetails = ex.ToString
                reply.StatusCode = SMSGateResponseCode.SysErr
                Return reply
            End Try
        End Function

        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If

            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class


End Namespace
