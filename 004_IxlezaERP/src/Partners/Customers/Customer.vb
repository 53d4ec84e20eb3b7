' Static accessors that read and write per-customer settings kept in the contact table and its
' side tables (custom info, settings, transportation schedules, notification events). Each
' accessor is keyed by a partner ID and builds its SQL as a string, then runs it through the
' project's SQL command wrapper. Most getters log an exception and fall back to a neutral value:
' -1, the partner's own ID, cash-only, empty coordinates or a default notification setting.
' PreferredPaymentMethod rethrows instead. The transport-service lookup reads the contact row and
' then a day-of-week schedule, taken either from a transport template or from the partner's own
' rows. The notification configuration combines a joined settings query with
' GetNotificationEvents, which starts with every event enabled and then applies the stored
' overrides.
Imports System.Reflection
Imports Ixleza.ERP.Config.Global.Localization
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Geographic
Imports Ixleza.ERP.Logistics.Map
Imports Ixleza.ERP.Notifier
Imports Ixleza.ERP.Partners.Customers.LoyalProgram
Imports Ixleza.ERP.Payments
Imports Ixleza.ElvaLia

Namespace Partners.Customers
    Public Class Customer
        Inherits Partner

        ''' <summary>
        ''' The main warehouse is the Eshop_IDSklad column of the contact row. The getter passes -1
        ''' as the fallback value to ScalarInt32. The setter writes the value unchecked, forcing the
        ''' write path, and neither side catches exceptions.
        ''' </summary>
        Public Shared Property IDMainWarehouse(ID As Integer) As Integer
            Get
                Using Sql As New SQLClient.SQLCommand With {
                   .CommandText = "SELECT " & _
                                  "Eshop_IDSklad " & _
                                  " from SYSTEM_Kontakty WHERE ID=" & ID
                          }
                    Return Sql.ScalarInt32(-1)
                End Using
            End Get
            Set(value As Integer)
                Using Sql As New SQLClient.SQLCommand With {
                   .CommandText = "UPDATE SYSTEM_Kontakty  SET Eshop_IDSklad = " & value & " WHERE ID=" & ID
                          }
                    Sql.ExecuteNonQuery(SQLClient.SQLCommand.ReadWriteMode.ForceWrite)
                End Using
            End Set
        End Property

        ''' <summary>
        ''' Allowed extra warehouses are stored as one comma-separated text in AllowedStocks of the
        ''' contact's custom info row.
        ''' </summary>
        Public Shared Property OtherWarehouses(ID As Integer) As List(Of Integer)
            Get
                Dim warehouses As New List(Of Integer)
                Try
                    Using Sql As New SQLClient.SQLCommand With {.CommandText = "SELECT top 1 AllowedStocks FROM SYSTEM_Kontakty_CustomInfo with (nolock) WHERE  ID_Kontakt=" & ID}
                        ' Each token is converted with a -1 fallback, and only positive IDs not
                        ' already in the list are kept, so the text "3,5,3,0" yields [3, 5] in
                        ' that order.
                        For Each stockid In Sql.ScalarString.Split(",")
                            If stockid.ToInt32(-1) > 0 AndAlso Not warehouses.Contains(stockid.ToInt32(-1)) Then
                                warehouses.Add(stockid.ToInt32(-1))
                            End If
                        Next
                    End Using
                Catch ex As Exception
                    ' IDs added before a failure stay in the returned list, so a partial result
                    ' can come back instead of an empty one.
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                End Try
                Return warehouses
            End Get
            Set(value As List(Of Integer))
                Try
                    ' The custom info row is looked up first, because the update below needs that
                    ' row's ID and not the contact ID.
                    Using Sql As New SQLClient.SQLCommand With {.CommandText = "SELECT TOP 1 ID FROM SYSTEM_Kontakty_CustomInfo with (nolock) WHERE ID_Kontakt=" & ID}
                        Dim rowID As Integer = Sql.ScalarInt32(0)
                        ' The query runs a second time with a -1 fallback to detect a missing row.
                        ' When there is none, AddRow creates one and its returned ID replaces the
                        ' 0 read above.
                        If Sql.ScalarInt32(-1) = -1 Then 'No record
                            rowID = ERP.Database.Table.AddRow("SYSTEM_Kontakty_CustomInfo")
                        End If
                        ' The update sets ID_Kontakt as well, which ties a freshly added row to
                        ' this contact. An empty list is stored as an empty string, and values are
                        ' joined without spaces, for example [3, 5] becomes "3,5".
                        Sql.CommandText = "UPDATE SYSTEM_Kontakty_CustomInfo SET ID_Kontakt=" & ID & ",AllowedStocks='" & If(value.Count > 0, String.Join(",", value), String.Empty) & "' WHERE ID=" & rowID
                        Sql.ExecuteNonQuery()
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                End Try
            End Set
        End Property

        Public Shared Property OtherWarehouses As List(Of Integer)
            Get
                Return New List(Of Integer)
            End Get
            Set(value As List(Of Integer))

            End Set
        End Property

        ''' <summary> Vrati ID odberatele pro fakturace a uctovani podle partnera </summary>
        Public Shared ReadOnly Property IDPrijemce(IDPartner As Integer, ForDate As Date) As Integer
            Get
                ' Gives the partner named in Doprava_Ostatni_Kam when that value is positive,
                ' otherwise the partner itself. For example, partner 12 with Kam 40 gives 40, and
                ' with Kam 0 it gives 12. The same fallback applies on any error.
                Try
                    Using sql As New SQLClient.SQLCommand With {
                        .CommandText = "SELECT Doprava_Ostatni_Kam from SYSTEM_Kontakty where ID=" & IDPartner}
                        Dim cust As Integer = sql.ScalarInt32
                        If cust > 0 Then Return cust
                        Return IDPartner
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return IDPartner
                End Try
            End Get
        End Property

        Public Shared Property PreferredPaymentMethod(IDPartner As Integer) As PaymentMethods
            Get
                ' Starts as _NA, which is returned without a query for IDs below 1.
                Dim valueToRet = PaymentMethods._NA
                If IDPartner < 1 Then
                    Return valueToRet
                End If
                Try
                    Using sql As New SQLClient.SQLCommand("SELECT IDPrefferedPayment FROM SYSTEM_Kontakty_Settings with (nolock) WHERE IDPartner=" & IDPartner)
                        valueToRet = DirectCast(sql.ScalarInt32(), PaymentMethods)
                        If valueToRet > 0 Then
                            Return valueToRet
                        End If
                    End Using

                Catch ex As Exception
                    ' Errors go to the caller here, unlike most getters in this class, which log
                    ' and return a default.
                    Throw ex
                End Try
                Return valueToRet
            End Get
            Set(value As PaymentMethods)
                ' Partner IDs of zero or less are ignored without any error.
                If IDPartner > 0 
                    Try
                        Using sql As New SQLClient.SQLCommand
                            ' One batch performs an upsert: it updates the partner's existing
                            ' settings row or inserts a new one. The enum value is concatenated as
                            ' its number.
                            sql.CommandText = "IF EXISTS (SELECT * FROM SYSTEM_Kontakty_Settings WHERE IDPartner=" & IDPartner & ") BEGIN UPDATE SYSTEM_Kontakty_Settings SET IDPrefferedPayment=" & value & "  WHERE IDPartner=" & IDPartner & " END ELSE       BEGIN INSERT INTO SYSTEM_Kontakty_Settings (IDPrefferedPayment,IDPartner) SELECT " & value & " , " & IDPartner & " END "
                            sql.ExecuteNonQuery(SQLClient.SQLCommand.ReadWriteMode.ForceWrite)
                        End Using

                    Catch ex As Exception
                        Throw ex
                    End Try
                End If
            End Set
        End Property

        ''' <summary> Vrati ID dopravni sluzby </summary>
        Public Shared ReadOnly Property IDTransportService(IDPartner As Integer) As Integer
            Get
                ' Uses the current local time, so the schedule looked up is the one for today's
                ' weekday.
                Return IDTransportService(IDPartner, DateTime.Now)
            End Get
        End Property

        ''' <summary> Vrati ID dopravni sluzby </summary>
        Public Shared ReadOnly Property IDTransportService(IDPartner As Integer, ForDate As Date) As Integer
            Get
                Dim ret As Integer = -1
                Dim Day As Short
                Try
                    Using SQL As New SQLClient.SQLCommand("SELECT * from SYSTEM_Kontakty where ID=" & IDPartner)
                        Dim reader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                        reader = SQL.ExecuteReader
                        If reader.Read Then
                            ' The contact row gives the base result: Doprava_Ostatni_Val when the
                            ' Doprava_Ostatni flag equals 1, otherwise -1. A missing row also
                            ' leaves -1.
                            If reader("Doprava_Ostatni").ToString.ToInt32 = 1 Then
                                ret = reader("Doprava_Ostatni_Val").ToString.ToInt32
                            Else
                                ret = -1
                            End If
                        Else
                            ret = -1
                        End If
                        ' The reader is closed before the same command object is reused for the
                        ' schedule queries below.
                        reader.Close()
                        ' Maps .NET day numbers, where Sunday is 0, onto the schedule's numbering
                        ' of 1 for Monday through 7 for Sunday. For example, Wednesday stays 3 and
                        ' Sunday becomes 7.
                        Select Case ForDate.DayOfWeek
                            Case "1"
                                Day = DayOfweek.Monday
                            Case "2"
                                Day = DayOfWeek.Tuesday
                            Case "3"
                                Day = DayOfWeek.Wednesday
                            Case "4"
                                Day = DayOfWeek.Thursday
                            Case "5"
                                Day = DayOfWeek.Friday
                            Case "6"
                                Day = DayOfWeek.Saturday
                            Case "0"
                                Day = 7
                        End Select
                        Dim intSlozka As Integer = 0
                        Dim TransportTemplateID As Integer

                        ' A transport template on the custom info row, when positive, supplies the
                        ' weekly schedule in place of the partner's own transportation rows.
                        SQL.CommandText = "SELECT ID_TransportTemplate from SYSTEM_Kontakty_CustomInfo with (nolock) where ID_Kontakt = " & IDPartner
                        TransportTemplateID = SQL.ScalarInt32.ToString.ToInt32
                        If TransportTemplateID > 0 Then
                            ' Among several groups for the same day, the one with the lowest
                            ' SortNo wins.
                            SQL.CommandText = "SELECT TOP 1 IDTransportGroup from SYSTEM_Kontakty_Transportation with (nolock) where IDTransportTemplate=" & TransportTemplateID & " AND Day=" & Day & " ORDER BY SortNo ASC"
                            intSlozka = SQL.ScalarInt32
                        Else
                            SQL.CommandText = "SELECT TOP 1 IDTransportGroup from SYSTEM_Kontakty_Transportation with (nolock) where IDPartner=" & IDPartner & " AND Day=" & Day & " ORDER BY SortNo ASC"
                            intSlozka = SQL.ScalarInt32
                        End If
                        ' A schedule entry overrides the flag-based value only when it is
                        ' positive. For example, with the flag set to 1 and Val 8, a schedule
                        ' result of 0 keeps 8, while 15 gives 15.
                        If intSlozka > 0 Then
                            ret = intSlozka
                        End If
                    End Using
                Catch ex As Exception
                    ' After a failure, whatever ret held at that point is returned: -1 or the
                    ' flag-based value.
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                End Try
                Return ret
            End Get
        End Property

        ''' <summary>
        ''' Reads the default payment form from VychoziFormaUhrady. A stored 0, a missing row or an
        ''' error all give CashOnly. The setter stores the enum's integer value and does not catch
        ''' exceptions.
        ''' </summary>
        Public Shared Property PaymentType(ID As Integer) As PaymentTypes
            Get
                Try
                    Using scpt As New SQLClient.SQLCommand("SELECT VychoziFormaUhrady from SYSTEM_Kontakty with (nolock) where ID=" & ID)
                        Dim ret = scpt.ScalarInt32(0)
                        If ret = 0 Then
                            Return PaymentTypes.CashOnly
                        Else
                            Return DirectCast(ret, PaymentTypes)
                        End If
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return PaymentTypes.CashOnly
                End Try
            End Get
            Set(Value As PaymentTypes)
                Using scpt As New SQLClient.SQLCommand("UPDATE SYSTEM_Kontakty SET VychoziFormaUhrady=" & CInt(Value) & " where ID=" & ID)
                    scpt.ExecuteNonQuery(SQLClient.SQLCommand.ReadWriteMode.ForceWrite)
                End Using
            End Set
        End Property

        Public Shared Property Coordinates(ID As Integer) As Coordinates
            Get
                Using sql As New SQLClient.SQLCommand
                    Dim reader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    Try
                        Dim ret As New Coordinates
                        ' IDs of zero or less return an empty Coordinates without querying.
                        If ID <= 0 Then
                            Return ret
                        End If

                        ' IsNull turns missing values into empty text, which fails to parse and so
                        ' leaves the coordinate unset instead of throwing.
                        sql.CommandText = _
                            "SELECT     " & _
                                "IsNull(GPSLat, '') GPSLat, " & _
                                "IsNull(GPSLon, '') GPSLon " & _
                              "FROM SYSTEM_Kontakty with (nolock) " & _
                             "WHERE  ID=" & ID
                        reader = sql.ExecuteReader

                        If reader.Read Then
                            'Latitude
                            Dim lat As Double
                            ' The text is parsed with the invariant culture after ',' is replaced
                            ' by '.', so either separator reads the same in any thread culture. A
                            ' value that does not parse leaves that coordinate unset.
                            If Double.TryParse(reader("GPSLat").ToString.Trim.Replace(",", "."), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, lat) Then
                                ret.Lat = lat
                            End If

                            'Longitude
                            Dim lon As Double
                            ' Longitude follows the same rules independently, so one coordinate
                            ' can be set while the other stays unset.
                            If Double.TryParse(reader("GPSLon").ToString.Trim.Replace(",", "."), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, lon) Then
                                ret.Lng = lon
                            End If
                        End If

                        ' When no contact row exists, the empty Coordinates object created above
                        ' is returned.
                        Return ret
                    Catch ex As Exception
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return New Coordinates
                    End Try
                End Using
            End Get
            Set(value As Coordinates)
                Using sql As New SQLClient.SQLCommand()
                    Try
                        ' Writes only when a value is given and its IsNothing reports false. Both
                        ' parts are formatted with the invariant culture, so a dot is stored as
                        ' the separator, which the getter reads back the same way.
                        If value IsNot Nothing AndAlso Not value.IsNothing Then
                            sql.CommandText = "UPDATE SYSTEM_Kontakty SET GPSLat='" & value.Lat.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & "', GPSLon='" & value.Lng.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & "' WHERE ID=" & ID
                            sql.ExecuteNonQuery()
                        End If
                    Catch ex As Exception
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    End Try
                End Using
            End Set
        End Property

        Public Shared ReadOnly Property NotifierConfiguration(ID As Integer) As PartnerNotificationSetting
            Get
                Try
                    Using sql As New SQLClient.SQLCommand
                        Dim cfg As New PartnerNotificationSetting

                        ' Profile comes from the centre linked through Eshop_IDStredisko. Language
                        ' prefers the contact's custom info, joined only when its language is 0 or
                        ' more, then the centre's language, and finally -1.
                        sql.CommandText =
                            "
	SELECT		isnull(PROVOZOVNY_CIS_Strediska.NotificationVersionID, -1)												NotificationVersionID, 
				isnull(isnull(SYSTEM_Kontakty_CustomInfo.NotificationLanguageID, PROVOZOVNY_CIS_Strediska.NotificationLanguageID), -1)	NotificationLanguageID 
	FROM		SYSTEM_Kontakty					with (nolock) 
	LEFT JOIN	SYSTEM_Kontakty_CustomInfo		with (nolock)	ON	SYSTEM_Kontakty_CustomInfo.ID_Kontakt = SYSTEM_Kontakty.ID 
																AND SYSTEM_Kontakty_CustomInfo.NotificationLanguageID >= 0 
	LEFT jOIN	PROVOZOVNY_CIS_Strediska		with (nolock)	ON	PROVOZOVNY_CIS_Strediska.ID = SYSTEM_Kontakty.Eshop_IDStredisko 
	WHERE		SYSTEM_Kontakty.ID = " & ID & " 
				"
                        If sql.Read Then
                            cfg.Profile = sql.ReadInt32("NotificationVersionID", -1)
                            cfg.Language = CType(sql.ReadInt32("NotificationLanguageID", -1), NSCore.Culture.Languages)
                            ' -1 means neither table gave a language, so the country's default
                            ' language is used.
                            If cfg.Language = -1 Then cfg.Language = Config.Configuration(Of CountryOptions).O.DefaultLanguage

                            cfg.SupportedEvents = GetNotificationEvents(ID)

                            Return cfg
                        End If

                        ' A missing contact row yields the defaults: profile -1, language -1 and
                        ' an empty event list.
                        Return New PartnerNotificationSetting
                    End Using

                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return New PartnerNotificationSetting
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Builds the per-event enabled map for one partner. Every enum value starts enabled, and
        ''' rows stored for the partner then switch individual events. An event ID not defined in
        ''' the enum is skipped.
        ''' </summary>
        Private Shared Function GetNotificationEvents(PartnerID As Integer) As SortedList(Of Notifier.NotificationEvents, Boolean)
            Try
                GetNotificationEvents = New SortedList(Of NotificationEvents, Boolean)
                For Each evtID As Notifier.NotificationEvents In [Enum].GetValues(GetType(Notifier.NotificationEvents))
                    ' The key check prevents Add from throwing when several enum names share the
                    ' same underlying value, because GetValues returns each of them.
                    If Not GetNotificationEvents.ContainsKey(evtID) Then GetNotificationEvents.Add(evtID, True)
                Next

                Using sql As New SQLClient.SQLCommand
                    sql.CommandText =
                        "
	SELECT		isnull(GLOBAL_Notifications_EventsForPartners.EventID, -1)		EventID, 
				isnull(GLOBAL_Notifications_EventsForPartners.Enabled, 0)		Enabled 
	FROM		GLOBAL_Notifications_EventsForPartners			with (nolock) 
	WHERE		GLOBAL_Notifications_EventsForPartners.PartnerID = " & PartnerID & " 
	 "

                    Do While sql.Read()
                        If GetNotificationEvents.ContainsKey(DirectCast(sql.ReadInt32("EventID", -1), Notifier.NotificationEvents)) Then
                            ' Only Enabled = 1 counts as true. For example, a row with EventID 3
                            ' and Enabled 0 turns event 3 off.
                            GetNotificationEvents.Item(DirectCast(sql.ReadInt32("EventID", -1), Notifier.NotificationEvents)) = sql.ReadInt32("Enabled", -1) = 1
                        End If
                    Loop
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                ' On failure the whole map is replaced by an empty one, so events already filled
                ' in are dropped, not returned partially.
                GetNotificationEvents = New SortedList(Of Notifier.NotificationEvents, Boolean)
            End Try
        End Function

        ''' <summary>
        ''' Result holder for NotifierConfiguration. Its initial values are what callers receive
        ''' when no contact row is found or an error occurs.
        ''' </summary>
        Public Class PartnerNotificationSetting

            Public Property Profile As Integer = -1 '-1 = globały profíl firmy
            ''' <summary>
            ''' -1 marks that no language was chosen. NotifierConfiguration replaces it with the
            ''' country default when a row is found.
            ''' </summary>
            Public Property Language As NSCore.Culture.Languages = -1
            Public Property SupportedEvents As SortedList(Of Notifier.NotificationEvents, Boolean) = New SortedList(Of Notifier.NotificationEvents, Boolean)

        End Class

    End Class
End Namespace
