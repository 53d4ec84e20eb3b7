' Calls a remote vehicle routing web API with the license ID and password from the RoutePlanner
' configuration. Both functions build a small JSON body by hand, send it as a UTF-8 POST with
' licenseID and licensePassword headers, and read the whole response text. InsertCounterRecord
' turns that text into a Boolean, and GetGoogleAPIKey deserializes it as a JSON string. A
' WebException leaves the preset result, False or "", and the Finally blocks close whatever reader
' and response were opened. WebModelResponse and WebModelResponsePoint only hold snapped points,
' each with a location and an originalIndex.
Imports System.IO
Imports System.Net
Imports System.Text

Imports System.Text.Json

Namespace Logistics
    Public Class WEBAPI

        ''' <summary>
        ''' Posts licenseID, the integer value of itemType and quantity, for example {"licenseID":
        ''' 12, "itemType": 3, "quantity":5}. Returns True only when the response body converts to
        ''' True. Errors while opening or writing the request stream happen before the Try and reach
        ''' the caller.
        ''' </summary>
        Public Shared Function InsertCounterRecord(ByVal itemPricingType As NSCore.Logistics.ItemPricingType, ByVal quantity As Integer) As Boolean

            Dim resp As System.Net.WebResponse
            Dim sReader As StreamReader
            InsertCounterRecord = False
            Dim request As System.Net.WebRequest
            request = WebRequest.Create("https://routing.example/VehicleRoutingWebAPI/api/vehiclerouting/InsertCounterRecord")

            Dim postData As New System.Text.StringBuilder
            postData.Append("{")
            postData.Append(" ""licenseID"": " + Config.Configuration(Of Global.Ixleza.ERP.Config.Global.Logistics.RoutePlanner).O.LicenseID.ToString + ", ")
            postData.Append(" ""itemType"": " + CInt(itemPricingType).ToString + ", ")
            postData.Append(" ""quantity"":" + quantity.ToString)
            postData.Append("}")

            Dim Data() As Byte = Encoding.UTF8.GetBytes(postData.ToString)

            request.Method = "POST"
            request.ContentType = "application/json; charset=utf-8"
            ' ContentLength is the UTF-8 byte count of the body. It has to be set before
            ' GetRequestStream and match the bytes written below.
            request.ContentLength = Data.Length
            request.Headers.Add("licenseID", Config.Configuration(Of Global.Ixleza.ERP.Config.Global.Logistics.RoutePlanner).O.LicenseID.ToString)
            request.Headers.Add("licensePassword", Config.Configuration(Of Global.Ixleza.ERP.Config.Global.Logistics.RoutePlanner).O.LicensePassword)

            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(Data, 0, Data.Length)
            End Using

            Try

                resp = request.GetResponse
                Dim stream As Stream = resp.GetResponseStream()
                sReader = New StreamReader(stream)

                Dim returnString As String = sReader.ReadToEnd
                ' Convert.ToBoolean accepts text such as "true" or "False". Only WebException is
                ' handled below, so other exceptions reach the caller after Finally has run.
                InsertCounterRecord = Convert.ToBoolean(returnString)

            Catch ex As WebException

                Dim response = CType(ex.Response, HttpWebResponse)
                Dim statusCode = response.StatusCode

            Finally
                ' sReader and resp are still Nothing when GetResponse threw, so each is closed
                ' only if it was created.
                If sReader IsNot Nothing Then sReader.Close()
                If resp IsNot Nothing Then resp.Close()
            End Try

        End Function

        ''' <summary>
        ''' Posts only licenseID and expects the service to answer with a JSON-quoted string, which
        ''' is returned unquoted. On a WebException the function returns its preset "".
        ''' </summary>
        Public Shared Function GetGoogleAPIKey() As String

            Dim resp As System.Net.WebResponse
            Dim sReader As StreamReader
            GetGoogleAPIKey = ""
            Dim request As System.Net.WebRequest
            request = WebRequest.Create("https://routing.example/VehicleRoutingWebAPI/api/vehiclerouting/GetLicenseGoogleAPIKey")

            Dim postData As New System.Text.StringBuilder
            postData.Append("{")
            postData.Append(" ""licenseID"": " + Config.Configuration(Of Global.Ixleza.ERP.Config.Global.Logistics.RoutePlanner).O.LicenseID.ToString)
            postData.Append("}")

            Dim Data() As Byte = Encoding.UTF8.GetBytes(postData.ToString)

            request.Method = "POST"
            request.ContentType = "application/json; charset=utf-8"
            request.ContentLength = Data.Length
            request.Headers.Add("licenseID", Config.Configuration(Of Global.Ixleza.ERP.Config.Global.Logistics.RoutePlanner).O.LicenseID.ToString)
            request.Headers.Add("licensePassword", Config.Configuration(Of Global.Ixleza.ERP.Config.Global.Logistics.RoutePlanner).O.LicensePassword)

            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(Data, 0, Data.Length)
            End Using

            Try

                resp = request.GetResponse
                Dim stream As Stream = resp.GetResponseStream()
                sReader = New StreamReader(stream)

                Dim returnString As String = sReader.ReadToEnd
                ' Returning inside Try still runs Finally, so the reader and response are closed
                ' before the key reaches the caller.
                Return JsonSerializer.Deserialize(Of String)(returnString)

            Catch ex As WebException

                Dim response = CType(ex.Response, HttpWebResponse)
                Dim statusCode = response?.StatusCode

            Finally
                If sReader IsNot Nothing Then sReader.Close()
                If resp IsNot Nothing Then resp.Close()
            End Try

        End Function

    End Class

    Public Class WebModelResponse
        Public snappedPoints As List(Of WebModelResponsePoint)

    End Class

    Public Class WebModelResponsePoint
        Public location As Map.LogisticLocation
        ''' <summary>
        ''' -1 means no original index has been assigned to this point.
        ''' </summary>
        Public originalIndex As Integer = -1
    End Class

End Namespace
