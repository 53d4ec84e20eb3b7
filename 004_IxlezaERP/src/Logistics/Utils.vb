' Shared logistics helpers that hold no state between calls. GetIgnoredSQLCmd builds SQL text
' listing document IDs already on a planned route for yesterday and today. GetAllowedDocTypes
' reads which plan document types an optimisation model has enabled. GetDateFrom steps a date back
' by working days. The last two turn map data into numbers: DecodePolyline turns encoded polyline
' strings into coordinates, and GetDoubleCoordinate turns loosely formatted text into a nullable
' Double. The database helpers log exceptions through Logger.LogEx and return a neutral result
' instead of rethrowing.
Imports Ixleza.ERP.Logistics
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Logistics
    Public Class Utils
        ''' <summary>
        ''' Returns SQL text, not results; the caller runs it. The query selects ITEM.DocID for
        ''' items of the given DocType on route plans of the given IDZarizeni. It keeps only plans
        ''' whose DatumDopravy lies between yesterday and now, as formatted by ToSQLDate, and whose
        ''' drive order confirmation status equals SQLDriveOrder.Status.PLANNED. On any exception
        ''' the error is logged and an empty string is returned, so callers must treat "" as no
        ''' query.
        ''' </summary>
        Public Shared Function GetIgnoredSQLCmd(ByVal IDZarizeni As Integer, ByVal DocType As NSCore.Logistics.DocType) As String
            Try
                Dim sCmd As String = ""
                sCmd &= "SELECT		isNull(ITEM.DocID,0) As DocID "
                sCmd &= "  From DOPRAVA_RoutePlan                   with (nolock) "
                sCmd &= "  Left Join	DOPRAVA_RoutePlan_DriveOrder DO     with (nolock) ON DO.ID=DOPRAVA_RoutePlan.IDDriveOrder "
                sCmd &= "  Left Join	DOPRAVA_RoutePlan_Target TRG        with (nolock) ON TRG.RoutePlanID=DOPRAVA_RoutePlan.ID "
                sCmd &= "  Left Join	DOPRAVA_RoutePlan_item ITEM	        with (nolock) ON ITEM.RoutePlanTargetID=TRG.ID "
                sCmd &= "  Left Join	GLOBAL_Confirmation CONF_ITEM		with (nolock) ON CONF_ITEM.ID=ITEM.ConfirmationID "
                sCmd &= "  Left Join	GLOBAL_Confirmation CONF_DO		    with (nolock) ON CONF_DO.ID=DO.DriveOrderStatus "
                ' Rows where the item join found nothing read as DocID 0 through isNull, so this
                ' test also drops route plans that have no items.
                sCmd &= "  WHERE       isNull(ITEM.DocID, 0) > 0 "
                sCmd &= "  And ITEM.DocType = " & CInt(DocType)
                sCmd &= "  And DOPRAVA_RoutePlan.IDZarizeni =" & IDZarizeni
                ' A drive order without a confirmation row reads as status -1, so it passes this
                ' test only if PLANNED itself is -1.
                sCmd &= "  And ((DOPRAVA_RoutePlan.DatumDopravy between " & NSCore.SQLClient.Utils.DateTime.ToSQLDate(Date.Now.AddDays(-1), True) & " and " & NSCore.SQLClient.Utils.DateTime.ToSQLDate(Date.Now, False) & ") AND isNull(CONF_DO.status,-1)=" & SQLDriveOrder.Status.PLANNED & ") "
                Return sCmd
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Filled by GetAllowedDocTypes, which only ever switches flags on, so a False flag means
        ''' the type was not found or the query failed.
        ''' </summary>
        Public Structure AllowedDocTypes
            Public DeliveryNote As Boolean
            Public ReturnList As Boolean
            Public DocWithoutGoods As Boolean
        End Structure

        ''' <summary>
        ''' Runs one aggregate query for IDModel. Three self-joins each match one plan document
        ''' type: DocType.Invoice feeds DeliveryNote, BuyDocument feeds ReturnList and
        ''' DocumentWithoutGoods feeds DocWithoutGoods. With no GROUP BY the query yields exactly
        ''' one row, and a model with no rows gets counts of 0, so all flags stay False. Errors are
        ''' logged and the Result filled so far is still returned.
        ''' </summary>
        Public Shared Function GetAllowedDocTypes(ByVal IDModel As Integer) As AllowedDocTypes
            Dim Result As New AllowedDocTypes
            Try
                Using sqlCmd As New NSCore.SQLClient.SQLCommand
                    Dim dataReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    Logging.Logging.AddLog("GetAllowedDocTypes START")
                    Result.DocWithoutGoods = False
                    sqlCmd.CommandText = "	Select "
                    ' Only whether a count is above zero matters. The joins multiply rows, so the
                    ' raw counts are not the number of configured types.
                    sqlCmd.CommandText &= "				Case WHEN Count(DELIVERYNOTE.ID)>0 THEN 1 ELSE 0 END as DELIVERYNOTE, "
                    sqlCmd.CommandText &= "				Case When Count(RETURNLIST.ID)>0 Then 1 Else 0 End As RETURNLIST, "
                    sqlCmd.CommandText &= "				Case When Count(DOCWITHOUTGOODS.ID)>0 Then 1 Else 0 End As DOCWITHOUTGOODS "
                    sqlCmd.CommandText &= " From		DOPRAVA_OptimalizationModels_DocTypes						with (nolock) "
                    sqlCmd.CommandText &= " Left Join	DOPRAVA_OptimalizationModels_DocTypes DELIVERYNOTE			with (nolock) On DELIVERYNOTE.PlanDocType = " & NSCore.Logistics.DocType.Invoice & " And DELIVERYNOTE.IDmodel=" & IDModel
                    sqlCmd.CommandText &= " Left Join	DOPRAVA_OptimalizationModels_DocTypes RETURNLIST			with (nolock) On RETURNLIST.PlanDocType = " & NSCore.Logistics.DocType.BuyDocument & " And RETURNLIST.IDmodel=" & IDModel
                    sqlCmd.CommandText &= " Left Join	DOPRAVA_OptimalizationModels_DocTypes DOCWITHOUTGOODS		with (nolock) On DOCWITHOUTGOODS.PlanDocType = " & NSCore.Logistics.DocType.DocumentWithoutGoods & " And DOCWITHOUTGOODS.IDmodel=" & IDModel
                    sqlCmd.CommandText &= " WHERE DOPRAVA_OptimalizationModels_DocTypes.IDModel =" & IDModel
                    dataReader = sqlCmd.ExecuteReader
                    While dataReader.Read
                        If NSCore.TypeExtensions.ToBoolean(dataReader("DELIVERYNOTE").ToString) Then Result.DeliveryNote = True
                        If NSCore.TypeExtensions.ToBoolean(dataReader("RETURNLIST").ToString) Then Result.ReturnList = True
                        If NSCore.TypeExtensions.ToBoolean(dataReader("DOCWITHOUTGOODS").ToString) Then Result.DocWithoutGoods = True
                    End While
                    dataReader.Close()
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Finally
                Logging.Logging.AddLog("GetAllowedDocTypes END")
            End Try
            Return Result
        End Function

        ''' <summary>
        ''' Counts working days back from FromDay, skipping Saturdays and Sundays but no holidays.
        ''' MinusDay, MinusTwoDay and MinusThreeDay return the 1st, 2nd or 3rd earlier weekday, and
        ''' Today returns FromDay unchanged. Any other value, or an exception, returns FromDay six
        ''' months earlier.
        ''' </summary>
        Public Shared Function GetDateFrom(ByVal FromDay As Date, ByVal MoveType As NSCore.Logistics.TaxDocDateFrom) As Date
            Try
                Dim Pocitadlo As Integer = 0
                Select Case MoveType
                    Case NSCore.Logistics.TaxDocDateFrom.Today
                        Return FromDay

                    Case NSCore.Logistics.TaxDocDateFrom.MinusDay
                        ' The first step back is tested before the loop, so the loop only runs
                        ' while the count is short. From Monday, Sunday is not counted, the loop
                        ' passes Saturday and stops on Friday.
                        Dim dateTmp As Date = FromDay.AddDays(-1)
                        If dateTmp.DayOfWeek <> DayOfWeek.Sunday And dateTmp.DayOfWeek <> DayOfWeek.Saturday Then Pocitadlo += 1
                        While Pocitadlo < 1
                            dateTmp = dateTmp.AddDays(-1)
                            If dateTmp.DayOfWeek <> DayOfWeek.Sunday And dateTmp.DayOfWeek <> DayOfWeek.Saturday Then Pocitadlo += 1
                        End While
                        Return dateTmp

                    Case NSCore.Logistics.TaxDocDateFrom.MinusTwoDay
                        ' Same walk with a target of two: from Tuesday, Monday counts as 1, Sunday
                        ' and Saturday are skipped and Friday counts as 2, so Friday is returned.
                        Dim dateTmp As Date = FromDay.AddDays(-1)
                        If dateTmp.DayOfWeek <> DayOfWeek.Sunday And dateTmp.DayOfWeek <> DayOfWeek.Saturday Then Pocitadlo += 1
                        While Pocitadlo < 2
                            dateTmp = dateTmp.AddDays(-1)
                            If dateTmp.DayOfWeek <> DayOfWeek.Sunday And dateTmp.DayOfWeek <> DayOfWeek.Saturday Then Pocitadlo += 1
                        End While
                        Return dateTmp

                    Case NSCore.Logistics.TaxDocDateFrom.MinusThreeDay
                        ' Target of three: from Wednesday the counted days are Tuesday, Monday and
                        ' then the previous Friday, which is returned.
                        Dim dateTmp As Date = FromDay.AddDays(-1)
                        If dateTmp.DayOfWeek <> DayOfWeek.Sunday And dateTmp.DayOfWeek <> DayOfWeek.Saturday Then Pocitadlo += 1
                        While Pocitadlo < 3
                            dateTmp = dateTmp.AddDays(-1)
                            If dateTmp.DayOfWeek <> DayOfWeek.Sunday And dateTmp.DayOfWeek <> DayOfWeek.Saturday Then Pocitadlo += 1
                        End While
                        Return dateTmp

                    Case Else
                        Return FromDay.AddMonths(-6)

                End Select
            Catch ex As Exception
                Return FromDay.AddMonths(-6)
            End Try
        End Function


        ''' <summary>
        ''' Decodes each string in turn and appends its points to one list in input order. lat and
        ''' lng restart at 0 for every string, because in this encoding each point is a delta from
        ''' the previous one, starting from zero. A Nothing array returns Nothing, and an empty
        ''' array returns an empty list.
        ''' </summary>
        Public Shared Function DecodePolyline(ByVal polylines() As String) As List(Of Ixleza.ERP.Logistics.Map.Coordinates)
            ' Google Maps encoded polyline decoding - will also work on vector encoded lines if you have them
            If polylines Is Nothing Then Return Nothing
            Dim coordinates As New List(Of Ixleza.ERP.Logistics.Map.Coordinates)
            For Each polyline In polylines
                Dim encodedPoints As Char() = polyline.ToCharArray()

                Dim index As Integer = 0
                Dim lat As Integer = 0
                Dim lng As Integer = 0

                Dim binary As Integer
                Dim result As Integer
                Dim shift As Integer

                ' Each pass reads two variable-length values, a latitude delta and then a
                ' longitude delta, and emits one point.
                Do While index < encodedPoints.Length
                    result = 0
                    shift = 0

                    Do
                        index += 1
                        ' After subtracting 63 each character carries 5 data bits plus a
                        ' continuation bit worth 32. '_' (95 - 63 = 32) continues the value, while
                        ' '?' (0) ends it. Chunks arrive least significant first, so each one is
                        ' shifted 5 bits further.
                        binary = AscW(encodedPoints(index - 1)) - 63
                        result = result Or ((binary And 31) << shift)
                        shift += 5
                    Loop While binary >= 32 AndAlso index < encodedPoints.Length

                    ' A latitude that used up the whole string leaves no room for a longitude, so
                    ' the pass ends without adding a point.
                    If index >= encodedPoints.Length Then Exit Do

                    ' Zigzag decoding: an odd result is negative and Not of its half gives the
                    ' value, while an even result is positive. A single '@' gives result 1 and a
                    ' delta of -1, '?' gives 0 and 'A' gives 2 and a delta of +1.
                    lat = lat + If((result And 1) = 1, Not (result >> 1), (result >> 1))

                    result = 0
                    shift = 0

                    Do
                        index += 1
                        binary = AscW(encodedPoints(index - 1)) - 63
                        result = result Or ((binary And 31) << shift)
                        shift += 5
                    Loop While binary >= 32 AndAlso index < encodedPoints.Length

                    ' Unlike the latitude check, a longitude that ends exactly at the end of the
                    ' string is accepted. Only one cut off while still signalling continuation is
                    ' dropped.
                    If index >= encodedPoints.Length AndAlso binary >= 32 Then Exit Do

                    lng = lng + If((result And 1) = 1, Not (result >> 1), (result >> 1))

                    Dim myCoordinates As New Map.Coordinates
                    ' Values are kept in units of 1e-5 degrees, so an accumulated lat of 3850000
                    ' becomes 38.5.
                    myCoordinates.Lat = Convert.ToDouble(lat) / 100000
                    myCoordinates.Lng = Convert.ToDouble(lng) / 100000
                    coordinates.Add(myCoordinates)
                Loop

            Next

            Return coordinates
        End Function

        ''' <summary>
        ''' Nothing, DBNull, blank text, text that does not parse, NaN and both infinities all yield
        ''' Nothing rather than a number.
        ''' </summary>
        Public Shared Function GetDoubleCoordinate(ByVal num As Object) As Nullable(Of Double)
            If num Is Nothing OrElse num Is DBNull.Value OrElse num.ToString.Trim.Length = 0 Then
                Return Nothing
            Else
                Dim ClientSeparator As String = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
                ' Both ',' and '.' are rewritten to the current culture's decimal separator, so
                ' "49.5" and "49,5" parse alike under any culture.
                num = num.ToString.Replace(",", ClientSeparator).Replace(".", ClientSeparator)
                Dim returnNumber As Double = 0.0
                If Double.TryParse(num, returnNumber) Then
                    If Double.IsNaN(returnNumber) Or returnNumber = Double.PositiveInfinity Or returnNumber = Double.NegativeInfinity Then
                        Return Nothing
                    Else
                        Return returnNumber
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Function

    End Class
End Namespace
