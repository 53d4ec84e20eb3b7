' Keeps one route-optimisation model in memory (its name, document types, an ordered list of
' waypoint items and a start and finish point) and reads and writes it to the
' DOPRAVA_OptimalizationModels tables. The constructor fills the object from the database, and
' Save writes it back by deleting the child rows and inserting them again. Every change to the
' item list goes through a method that recalculates the time windows and the priority colours, so
' both stay in step with the current order of Items. IsValid checks the state before saving, and
' Delete removes the model and its child rows.
Imports System.Drawing
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Logistics
Imports Ixleza.ElvaLia.Partners
Imports Ixleza.ElvaLia.SQLClient

Namespace Logistics

    ''' <summary>
    ''' Holds the model's state in properties. The derived values TotalDurationByItems, the item
    ''' time windows and ColorsForPriorities are rebuilt after each change to Items.
    ''' </summary>
    Public Class OptimalizationModel

#Region "Vlastnosti"
        Property ID As Integer = -1
        Property Name As String = ""
        Property Description As String = ""
        ''' <summary>
        ''' The start and finish points are kept outside Items. They are taken from the first and
        ''' last loaded rows when those rows are user points, and SaveModelItems writes them back as
        ''' the first and last SortID.
        ''' </summary>
        Property StartItem As OptimalizationModelItem = Nothing
        Property FinishItem As OptimalizationModelItem = Nothing
        ''' <summary>
        ''' Ordered list of the middle waypoints. Its order decides the time windows and which
        ''' item's index picks each priority colour, so it should be changed only through the
        ''' methods below.
        ''' </summary>
        Property Items As New List(Of OptimalizationModelItem)
        ''' <summary>
        ''' Keyed by user point ID, so two rows with the same ID cannot both be stored.
        ''' </summary>
        Property UserPointCompleteList As New SortedList(Of Integer, RoutePlanner.UserPoint)
        Property DocTypes As New List(Of PlanDocType)
        Property NumberOfVehicles As Integer = 1
        ''' <summary>
        ''' Read from and written to the database as it is. Nothing in this class computes it.
        ''' </summary>
        Property TotalDuration As Integer = 0
        ''' <summary>
        ''' Computed by CountDurationTimes as the latest end of any item time window, in minutes. It
        ''' is 0 while the start or finish point is missing.
        ''' </summary>
        Property TotalDurationByItems As Integer = 0
        Property OptimalizationModelTimeLimitInHours As Integer = 24

        ''' <summary>
        ''' Converts the hour limit to the minute unit that IsValid compares against. The default of
        ''' 24 hours gives 1440.
        ''' </summary>
        Public ReadOnly Property OptimalizationModelTimeLimitInMinutes As Integer
            Get
                Return OptimalizationModelTimeLimitInHours * 60
            End Get
        End Property

        Public ReadOnly Property OptimalizationModelTimeLimitInSeconds As Integer
            Get
                Return OptimalizationModelTimeLimitInMinutes * 60
            End Get
        End Property

        ''' <summary>
        ''' Backing field, so the setter below can rebuild the colours whenever the palette changes.
        ''' </summary>
        Private iColorPalette As ColorPalettes = ColorPalettes.NSABADARK
        ''' <summary>
        ''' Setting a palette rebuilds ColorsForPriorities at once, so callers never see colours
        ''' from the old palette.
        ''' </summary>
        Property ColorPalette As ColorPalettes
            Get
                Return iColorPalette
            End Get
            Set(ByVal value As ColorPalettes)
                iColorPalette = value
                CountColorsForPriorities()
            End Set
        End Property

        ''' <summary>
        ''' Maps each of the four priorities to a colour. It is replaced as a whole by
        ''' CountColorsForPriorities and is never edited in place.
        ''' </summary>
        Property ColorsForPriorities As New SortedList(Of Priorita, Color)

        ''' <summary>
        ''' Derived only from DocTypes. Delivery with IssueReceipt or Visits gives StandardRoute,
        ''' and Delivery alone gives Delivery. IssueReceipt or Visits without Delivery gives
        ''' Receive, and none of these three gives Undefined.
        ''' </summary>
        Public ReadOnly Property RouteType As RouteType
            Get
                If DocTypes.Contains(PlanDocType.Delivery) Then
                    ' Kontrola zda se jedná o čistě Dodací listy nebo Smíšené trasy. Pokud ne, jedná se o vratky
                    If DocTypes.Contains(PlanDocType.IssueReceipt) Or DocTypes.Contains(PlanDocType.Visits) Then
                        Return NSCore.Logistics.RouteType.StandardRoute
                    Else
                        Return NSCore.Logistics.RouteType.Delivery
                    End If
                Else
                    If DocTypes.Contains(PlanDocType.IssueReceipt) Or DocTypes.Contains(PlanDocType.Visits) Then
                        Return NSCore.Logistics.RouteType.Receive
                    Else
                        Return NSCore.Logistics.RouteType.Undefined
                    End If
                End If
            End Get
        End Property

#End Region

#Region "Konstruktor"
        ''' <summary>
        ''' Konstruktor načte plný profil modelu včetně jednotlivých položek
        ''' </summary>
        ''' <param name="ModelID">ID Modelu</param>
        Public Sub New(ByVal ModelID As Integer)
            ' Uložím ID modelu
            Me.ID = ModelID
            ' With an ID of 0 or less the object stays empty, for a model not yet stored. The
            ' order matters here: items must be loaded before durations and colours can be counted
            ' from them.
            If Me.ID > 0 Then
                LoadModelInfo()
                LoadModelDocTypes()
                LoadModelItems()
                LoadUserPointCompleteList()
                CountDurationTimes()
                CountColorsForPriorities()
            End If
        End Sub
#End Region

#Region "Načtení profilu modelu"
        ''' <summary>
        ''' Metoda načte základní informace o modelu
        ''' </summary>
        Protected Sub LoadModelInfo()
            ' Any read error, including a TotalDuration that CInt cannot convert, is only logged.
            ' The properties set before the failure keep their new values and the rest keep their
            ' defaults.
            Using SQL As New SQLCommand

                Dim iReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                Try

                    SQL.CommandText = "
	SELECT		Nazev, 
				Description, 
				TotalDuration 
	FROM		DOPRAVA_OptimalizationModels	with (nolock) 
	WHERE		ID = " & Me.ID & " 
	 "

                    iReader = SQL.ExecuteReader()

                    If iReader.Read Then
                        Me.ID = Me.ID
                        Me.Name = iReader("Nazev").ToString.Trim
                        Me.Description = iReader("Description").ToString.Trim
                        ' NumberOfVehicles is not stored in the table and is always reset to 1 on
                        ' load.
                        Me.NumberOfVehicles = 1

                        Me.TotalDuration = CInt(iReader("TotalDuration").ToString.Trim)
                    End If

                Catch ex As Exception

                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)

                End Try

            End Using
        End Sub

        ''' <summary>
        ''' Metoda načte typy dokladů zařazených do modelu
        ''' </summary>
        Protected Sub LoadModelDocTypes()
            Using SQL As New SQLCommand

                Dim iReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                Try

                    SQL.CommandText = "
	SELECT		PlanDocType 
	FROM		DOPRAVA_OptimalizationModels_DocTypes		with (nolock) 
	WHERE		IDModel = " & Me.ID & " 
	 "

                    iReader = SQL.ExecuteReader()

                    While iReader.Read
                        ' A document type that appears in more than one row is added only once.
                        If DocTypes.Contains(iReader("PlanDocType").ToString.ToInt32) = False Then
                            DocTypes.Add(iReader("PlanDocType").ToString.ToInt32)
                        End If
                    End While

                Catch ex As Exception

                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)

                End Try

            End Using
        End Sub

        ''' <summary>
        ''' Metoda načte jednotlivé položky v modelu a vytvoří objekty pro každou položku
        ''' </summary>
        Protected Sub LoadModelItems()
            Using SQL As New SQLCommand

                Dim iReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                Try

                    ' Each waypoint row gets a description from the route group, special group or
                    ' user point that its Type selects, falling back to '<None>'. It gets one 0/1
                    ' flag per priority from RouteDefs rows with GroupID 1, 2, 3 or -1 for the
                    ' same PairKeyID. Rows come back in SortID order, which is the order
                    ' SaveModelItems writes.
                    SQL.CommandText = "
	SELECT		Waypoints.ID																						ID, 
				Waypoints.Type																						Type, 
				Waypoints.IDSelectedType																		IDSelectedType, 
				isnull(RouteGroup.Description, isnull(SpecialGroup.SpecGroupName, isnull(UserPoint.Description, '<None>')))		Description, 
				CASE WHEN PriorityA.ID IS NOT NULL THEN 1 ELSE 0 END															IsPriorityA, 
				CASE WHEN PriorityB.ID IS NOT NULL THEN 1 ELSE 0 END															IsPriorityB, 
				CASE WHEN PriorityC.ID IS NOT NULL THEN 1 ELSE 0 END															IsPriorityC, 
				CASE WHEN Priorityless.ID IS NOT NULL THEN 1 ELSE 0 END															IsPriorityless, 
				Waypoints.MaxDuration																				MaxDuration, 
				Waypoints.FinishPreviousItems																	FinishPreviousItems 
	FROM		DOPRAVA_OptimalizationModels_WaypointsAssignment	Waypoints		with (nolock) 
	LEFT JOIN	(   SELECT      PairKeyID, 
                              Description 
                  FROM        DOPRAVA_OptimalizationModels_RouteDefs	with (nolock) 
                  GROUP BY    PairKeyID, Description 
              ) RouteGroup ON	RouteGroup.PairKeyID = Waypoints.IDSelectedType 
																								AND	Waypoints.Type = " & PlanPointType.UserDefinedGroup & " 
	LEFT JOIN	DOPRAVA_OptimalizationModels_SpecGroups				SpecialGroup	with (nolock)	ON	SpecialGroup.ID = Waypoints.IDSelectedType 
																								AND	Waypoints.Type = " & PlanPointType.SpecialGroup & " 
	LEFT JOIN	DOPRAVA_OptimalizationModels_UserWaypoints			UserPoint		with (nolock)	ON	UserPoint.ID = Waypoints.IDSelectedType 
																								AND	Waypoints.Type = " & PlanPointType.UserPoint & " 
	LEFT JOIN	DOPRAVA_OptimalizationModels_RouteDefs				PriorityA		with (nolock) on	PriorityA.RouteType>=0 
																								AND PriorityA.GroupID = 1 
																								AND PriorityA.PairKeyID = Waypoints.IDSelectedType
	LEFT JOIN	DOPRAVA_OptimalizationModels_RouteDefs				PriorityB		with (nolock) on	PriorityB.RouteType>=0 
																								AND PriorityB.GroupID = 2 
																								AND PriorityB.PairKeyID = Waypoints.IDSelectedType
	LEFT JOIN	DOPRAVA_OptimalizationModels_RouteDefs				PriorityC		with (nolock) on	PriorityC.RouteType>=0 
																								AND PriorityC.GroupID = 3 
																								AND PriorityC.PairKeyID = Waypoints.IDSelectedType
	LEFT JOIN	DOPRAVA_OptimalizationModels_RouteDefs				Priorityless	with (nolock) on	Priorityless.RouteType>=0 
																								AND Priorityless.GroupID = -1 
																								AND Priorityless.PairKeyID = Waypoints.IDSelectedType
	WHERE		Waypoints.IDModel = " & Me.ID & " 
	ORDER BY	SortID 
	 "

                    iReader = SQL.ExecuteReader()

                    While iReader.Read
                        ' Vytvořím pole priorit
                        Dim Prior As New List(Of Priorita)
                        ' One waypoint can carry several priorities at once, so each flag is
                        ' checked on its own. Because the priority joins are LEFT JOINs, several
                        ' matching RouteDefs rows can repeat a waypoint in the result.
                        If iReader("IsPriorityA").ToString.ToBoolean Then Prior.Add(Priorita.PrioritaA)
                        If iReader("IsPriorityB").ToString.ToBoolean Then Prior.Add(Priorita.PrioritaB)
                        If iReader("IsPriorityC").ToString.ToBoolean Then Prior.Add(Priorita.PrioritaC)
                        If iReader("IsPriorityless").ToString.ToBoolean Then Prior.Add(Priorita.Priorityless)
                        ' Vytvořím novou položku
                        Dim NewItem As New OptimalizationModelItem(iReader("ID").ToString.ToInt32(-1), Me.ID,
                                                                   iReader("Type").ToString.ToInt32, iReader("IDSelectedType").ToString.ToInt32(-1),
                                                                   iReader("Description").ToString.Trim, Prior,
                                                                   iReader("MaxDuration").ToString.ToInt32, iReader("FinishPreviousItems").ToString.ToBoolean)
                        ' Přidám položku do modelu
                        Me.AddItem(NewItem)
                    End While

                    ' Odstranění začátečního a koncového bodu z vlastního seznamu položek.
                    If Me.Items.Count > 0 AndAlso Me.Items.Item(0).Type = PlanPointType.UserPoint Then
                        ' The first row becomes the start point only if it is a user point;
                        ' otherwise it stays in Items and StartItem stays Nothing. If only one
                        ' user-point row exists, it becomes the start and no finish is set.
                        Me.StartItem = Me.Items.Item(0)
                        Me.RemoveItemAt(0)
                    End If
                    If Me.Items.Count > 0 AndAlso Me.Items.Item(Me.Items.Count - 1).Type = PlanPointType.UserPoint Then
                        ' This check runs after the start point has been removed, so it looks at
                        ' the true last row. Removing the finish point is the step that first
                        ' gives CountDurationTimes both ends, and the full time windows are
                        ' computed there.
                        Me.FinishItem = Me.Items.Item(Me.Items.Count - 1)
                        Me.RemoveItemAt(Me.Items.Count - 1)
                    End If

                Catch ex As Exception

                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)

                End Try

            End Using

        End Sub

        ''' <summary>
        ''' Metoda načte kompletní seznam uživatelských bodů
        ''' </summary>
        Protected Sub LoadUserPointCompleteList()
            Using SQL As New SQLCommand

                Dim iReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                Try

                    ' Cleared first, so calling this again replaces the list and does not add to
                    ' it.
                    Me.UserPointCompleteList.Clear()

                    ' Reads the points belonging to this model and also those stored with IDModel
                    ' -1. The country names come from a_Ciselnik through a LEFT JOIN, so a missing
                    ' country still returns the point.
                    SQL.CommandText = "
	SELECT		UserPoint.ID												ID, 
				isnull(UserPoint.Description, '')							Description, 
				isnull(UserPoint.Street, '')								Street, 
				isnull(UserPoint.City, '')									City, 
				isnull(UserPoint.CountryID, -1)								CountryID, 
				isnull(Country.Val_1, '')									CountryName, 
				isnull(Country.Val_3, '')									CountryNameShort, 
				UserPoint.Latitude											Latitude, 
				UserPoint.Longitude											Longitude, 
				isnull(UserPoint.DelayDuration, 0)							DelayDuration 
	FROM		DOPRAVA_OptimalizationModels_UserWaypoints			UserPoint		with (nolock)	 
	LEFT JOIN	a_Ciselnik											Country			with (nolock)	on	Country.ID = UserPoint.CountryID 
	WHERE		UserPoint.IDModel in (-1," & Me.ID & ") 
	 "

                    iReader = SQL.ExecuteReader()

                    While iReader.Read
                        ' If SortedList.Add meets a duplicate ID it throws. The exception is
                        ' caught below and logged, and the list keeps only the points read before
                        ' that row.
                        Dim NewUserPoint As New RoutePlanner.UserPoint
                        ' Uložení ID uživatelského bodu
                        NewUserPoint.ID = iReader("ID").ToString.ToInt32(-1)
                        ' Uložím název uživatelského bodu
                        NewUserPoint.Name = iReader("Description").ToString.Trim
                        ' Uložím adresu bodu
                        NewUserPoint.Street = iReader("Street").ToString.Trim
                        NewUserPoint.City = iReader("City").ToString.Trim

                        ' The country object is looked up in the culture list by ID. The joined
                        ' CountryName columns are not used here.
                        NewUserPoint.Country = Culture.CountryList.GetInfo(iReader("CountryID").ToString.ToInt32(-1))

                        ' Souřadnice bodu
                        NewUserPoint.Coordinates = New Map.Coordinates
                        NewUserPoint.Coordinates.Lat = iReader("Latitude").ToString.ToDouble
                        ' Pokud zeměpisná šířka je nulová, nechám ji prázdnou
                        If NewUserPoint.Coordinates.Lat = 0 Then NewUserPoint.Coordinates.Lat = Nothing

                        NewUserPoint.Coordinates.Lng = iReader("Longitude").ToString.ToDouble
                        ' Pokud zeměpisná délka je nulová, nechám ji prázdnou
                        If NewUserPoint.Coordinates.Lng = 0 Then NewUserPoint.Coordinates.Lng = Nothing
                        ' Doba pro dopravu na bod
                        NewUserPoint.DelayDuration = iReader("DelayDuration").ToString.ToInt32
                        ' Uložím uživatelský bod do seznamu
                        Me.UserPointCompleteList.Add(NewUserPoint.ID, NewUserPoint)

                    End While

                Catch ex As Exception

                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)

                End Try

            End Using
        End Sub
#End Region

#Region "Vkládání položky do modelu"
        ''' <summary>
        ''' Metoda přidá novou položku modelu do seznamu
        ''' </summary>
        ''' <param name="Item">Nová položka</param>
        Public Sub AddItem(ByVal Item As OptimalizationModelItem)
            Try
                ' Recalculates after every addition, even during loading when the start and finish
                ' are still missing and the total stays 0.
                Me.Items.Add(Item)
                Me.CountDurationTimes()
                Me.CountColorsForPriorities()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Metoda ze seznamu odebere položku na zadaném indexu
        ''' </summary>
        Public Sub RemoveItemAt(ByVal ItemIndex As Integer)
            Try
                ' No range check is done here, unlike DeleteItem, so an invalid index throws to
                ' the caller.
                Me.Items.RemoveAt(ItemIndex)
                Me.CountDurationTimes()
                Me.CountColorsForPriorities()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Metoda spočítá jednotlivé intervaly pro vyjížďky udávající nejčastější odjezdy do ze stanoviště. 
        ''' Také spočítá celkovou dobu potřebnou pro projetí celého itineráře.
        ''' </summary>
        Public Sub CountDurationTimes()
            Try
                ' Without both end points no windows are touched and the total is 0. The item
                ' windows keep whatever values they had before.
                If Me.StartItem Is Nothing Or Me.FinishItem Is Nothing Then
                    Me.TotalDurationByItems = 0
                    Exit Sub
                End If

                Dim StartFromTime As Integer = 0
                Dim AccumTime As Integer = 0
                For Each iItem In Me.Items
                    ' An item with FinishPreviousItems starts only when every earlier window has
                    ' ended. Other items start at the same time as the last such barrier, or at 0
                    ' if there was none.
                    If iItem.FinishPreviousItems Then StartFromTime = AccumTime
                    ' A MaxDuration of 0 or less gives a 24 * 60 = 1440 minute window. Example:
                    ' durations 60, 120 and 30, with only the third marked FinishPreviousItems,
                    ' give windows 0–60, 0–120 and 120–150.
                    iItem.TimeWindow = New VehicleRouting.TimeWindow(StartFromTime, StartFromTime + If(iItem.MaxDuration <= 0, 24 * 60, iItem.MaxDuration))
                    ' AccumTime tracks the latest end seen so far, so in the example above it goes
                    ' 60, 120, 150, and the total becomes 150.
                    If iItem.TimeWindow.to > AccumTime Then AccumTime = iItem.TimeWindow.to
                Next
                Me.TotalDurationByItems = AccumTime

                ' Součástí modelu je začátek a konec. Celková doba se nemění.
                If Me.StartItem.IDSelectedType <> Me.FinishItem.IDSelectedType Then
                    ' The start and finish points get windows from 0 to the total only when they
                    ' are different points. When they are the same point, their windows are left
                    ' unchanged.
                    Me.StartItem.TimeWindow = New VehicleRouting.TimeWindow(0, Me.TotalDurationByItems)
                    Me.FinishItem.TimeWindow = New VehicleRouting.TimeWindow(0, Me.TotalDurationByItems)
                End If

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Metoda najde pozici položky modelu, která je určena pro danou prioritu
        ''' </summary>
        ''' <param name="Priority">Zadaná priorita</param>
        ''' <returns>Index položky v rámci modelu</returns>
        Public Function GetModelItemIndexForPriority(ByVal Priority As Priorita) As Integer
            Try
                For ii = 0 To Me.Items.Count - 1
                    ' Returns the first index in Items whose priority list contains the priority,
                    ' or -1 when none does. The colour of each priority therefore follows the
                    ' position of its first item.
                    If Me.Items.Item(ii).PriorityList.Contains(Priority) Then Return ii
                Next
                Return -1
            Catch ex As Exception
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Metoda spočítá barvy pro jednotlivé priority
        ''' </summary>
        Public Sub CountColorsForPriorities()
            Try
                Dim _ColorsForPriorities As New SortedList(Of Priorita, Color)
                ' Every priority gets an entry, including those with no item, which pass -1 as the
                ' index to GetColor.
                _ColorsForPriorities.Add(Priorita.Priorityless, Colors.ColorPalette.GetColor(Me.ColorPalette, GetModelItemIndexForPriority(Priorita.Priorityless)))
                _ColorsForPriorities.Add(Priorita.PrioritaA, Colors.ColorPalette.GetColor(Me.ColorPalette, GetModelItemIndexForPriority(Priorita.PrioritaA)))
                _ColorsForPriorities.Add(Priorita.PrioritaB, Colors.ColorPalette.GetColor(Me.ColorPalette, GetModelItemIndexForPriority(Priorita.PrioritaB)))
                _ColorsForPriorities.Add(Priorita.PrioritaC, Colors.ColorPalette.GetColor(Me.ColorPalette, GetModelItemIndexForPriority(Priorita.PrioritaC)))
                Me.ColorsForPriorities = _ColorsForPriorities
            Catch ex As Exception
                ' If building the palette fails, the colours are left empty rather than partly
                ' filled.
                Me.ColorsForPriorities = New SortedList(Of Priorita, Color)
            End Try
        End Sub
#End Region

#Region "Ukládání modelu"
        ''' <summary>
        ''' Metoda provede uložení modelu do databáze
        ''' </summary>
        Public Sub Save()
            ' Each step catches and logs its own errors, so a failure in one step does not stop
            ' the later ones. A model with ID 0 or less is never saved.
            If Me.ID > 0 Then
                Me.SaveModelInfo()
                Me.SaveModelDocTypes()
                Me.SaveModelItems()
            End If
        End Sub

        ''' <summary>
        ''' Metoda uloží základní informace o modelu
        ''' </summary>
        Protected Sub SaveModelInfo()
            Using SQL As New SQLCommand
                Try

                    SQL.CommandText = "
	UPDATE		DOPRAVA_OptimalizationModels 
	SET			Nazev = @Name, 
				Description = @Description, 
				IDUserCreated = @IDUserCreated, 
				TotalDuration = @TotalDuration 
	WHERE		ID = " & Me.ID & " 
	 "
                    SQL.AddParameter("@Name", SqlDbType.NVarChar, Me.Name)
                    SQL.AddParameter("@Description", SqlDbType.NVarChar, Me.Description)
                    ' The updating user is written into IDUserCreated.
                    SQL.AddParameter("@IDUserCreated", SqlDbType.Int, Session.Info.User.ID)
                    SQL.AddParameter("@TotalDuration", SqlDbType.Int, Me.TotalDuration)
                    SQL.ExecuteNonQuery()

                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Metoda ukládá typy dokladů zařazených do modelu
        ''' </summary>
        Protected Sub SaveModelDocTypes()
            Using SQL As New SQLCommand
                Try
                    ' All document-type rows of the model are deleted and rewritten, so the table
                    ' ends up matching DocTypes exactly.
                    SQL.CommandText = "
	DELETE FROM DOPRAVA_OptimalizationModels_DocTypes WHERE IDModel = " & Me.ID & " 
	 "
                    SQL.ExecuteNonQuery()

                    For ii = 0 To Me.DocTypes.Count - 1
                        ' Each new row is created through Database.Table.AddRow, whose returned ID
                        ' the UPDATE then fills. Parameters are cleared first because the same
                        ' command is reused on each pass.
                        Dim IDRow As Integer = Database.Table.AddRow("DOPRAVA_OptimalizationModels_DocTypes")
                        SQL.Parameters.Clear()
                        SQL.CommandText = " 
	UPDATE		DOPRAVA_OptimalizationModels_DocTypes 
	SET			IDModel = @IDModel, 
				PlanDocType = @PlanDocType 
	WHERE		ID = " & IDRow & " 
	 "
                        SQL.AddParameter("@IDModel", SqlDbType.Int, Me.ID)
                        SQL.AddParameter("@PlanDocType", SqlDbType.Int, Me.DocTypes.Item(ii))
                        SQL.ExecuteNonQuery()
                    Next

                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Using
        End Sub

        Protected Sub SaveModelItems()
            Using SQL As New SQLCommand
                Try
                    ' This check runs before the delete. A model without both end points therefore
                    ' leaves its stored waypoints as they were.
                    If Me.StartItem Is Nothing OrElse Me.FinishItem Is Nothing Then Exit Sub
                    SQL.CommandText = "
	DELETE FROM DOPRAVA_OptimalizationModels_WaypointsAssignment WHERE IDModel = " & Me.ID & " 
	 "
                    SQL.ExecuteNonQuery()

                    Dim ItemSortID As Integer = 0

                    ' Uložím začátek vlastní tras
                    Dim IDRow As Integer = Database.Table.AddRow("DOPRAVA_OptimalizationModels_WaypointsAssignment")
                    SQL.Parameters.Clear()
                    ' Here the value returned by AddParameter is spliced into the SQL text where
                    ' the placeholder belongs. The later statements put the @names in the text and
                    ' add the parameters afterwards.
                    SQL.CommandText = " 
	UPDATE		DOPRAVA_OptimalizationModels_WaypointsAssignment 
	SET			IDModel =				" & SQL.AddParameter("@IDModel", SqlDbType.Int, Me.ID) & ", 
				Type =					" & SQL.AddParameter("@Type", SqlDbType.Int, Me.StartItem.Type) & ", 
				IDSelectedType =		" & SQL.AddParameter("@IDSelectedType", SqlDbType.Int, Me.StartItem.IDSelectedType) & ", 
				SortID =				" & SQL.AddParameter("@SortID", SqlDbType.Int, ItemSortID) & ", 
				MaxDuration =			" & SQL.AddParameter("@MaxDuration", SqlDbType.Int, Me.StartItem.MaxDuration) & ", 
				FinishPreviousItems =	" & SQL.AddParameter("@FinishPreviousItems", SqlDbType.Int, If(Me.StartItem.FinishPreviousItems, 1, 0)) & " 
	WHERE		ID = " & IDRow & " 
	 "
                    SQL.ExecuteNonQuery()
                    ' SortID runs from 0 for the start, through 1..n for the items, to n + 1 for
                    ' the finish. With three items the order is 0, 1, 2, 3, 4, which
                    ' LoadModelItems reads back in the same order.
                    ItemSortID += 1

                    For ii = 0 To Me.Items.Count - 1
                        IDRow = Database.Table.AddRow("DOPRAVA_OptimalizationModels_WaypointsAssignment")
                        SQL.Parameters.Clear()
                        SQL.CommandText = " 
	UPDATE		DOPRAVA_OptimalizationModels_WaypointsAssignment 
	SET			IDModel = @IDModel, 
				Type = @Type, 
				IDSelectedType = @IDSelectedType, 
				SortID = @SortID, 
				MaxDuration = @MaxDuration, 
				FinishPreviousItems = @FinishPreviousItems 
	WHERE		ID = " & IDRow & " 
	 "
                        SQL.AddParameter("@IDModel", SqlDbType.Int, Me.ID)
                        SQL.AddParameter("@Type", SqlDbType.Int, Me.Items.Item(ii).Type)
                        SQL.AddParameter("@IDSelectedType", SqlDbType.Int, Me.Items.Item(ii).IDSelectedType)
                        SQL.AddParameter("@SortID", SqlDbType.Int, ItemSortID)
                        SQL.AddParameter("@MaxDuration", SqlDbType.Int, Me.Items.Item(ii).MaxDuration)
                        SQL.AddParameter("@FinishPreviousItems", SqlDbType.Int, If(Me.Items.Item(ii).FinishPreviousItems, 1, 0))
                        SQL.ExecuteNonQuery()
                        ItemSortID += 1
                    Next

                    ' Uložení cílového bodu
                    IDRow = Database.Table.AddRow("DOPRAVA_OptimalizationModels_WaypointsAssignment")
                    ' The finish row takes the SortID that follows the last item, so on reload it
                    ' is the last row again and becomes FinishItem once more.
                    SQL.Parameters.Clear()
                    SQL.CommandText = " 
	UPDATE		DOPRAVA_OptimalizationModels_WaypointsAssignment 
	SET			IDModel = @IDModel, 
				Type = @Type, 
				IDSelectedType = @IDSelectedType, 
				SortID = @SortID, 
				MaxDuration = @MaxDuration, 
				FinishPreviousItems = @FinishPreviousItems 
	WHERE		ID = " & IDRow & " 
	 "
                    SQL.AddParameter("@IDModel", SqlDbType.Int, Me.ID)
                    SQL.AddParameter("@Type", SqlDbType.Int, Me.FinishItem.Type)
                    SQL.AddParameter("@IDSelectedType", SqlDbType.Int, Me.FinishItem.IDSelectedType)
                    SQL.AddParameter("@SortID", SqlDbType.Int, ItemSortID)
                    SQL.AddParameter("@MaxDuration", SqlDbType.Int, Me.FinishItem.MaxDuration)
                    SQL.AddParameter("@FinishPreviousItems", SqlDbType.Int, If(Me.FinishItem.FinishPreviousItems, 1, 0))
                    SQL.ExecuteNonQuery()

                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Using
        End Sub

#End Region

#Region "Validace"
        Property ValidationError As String = ""
        Public Function IsValid() As Boolean
            Using SQL As New SQLCommand
                Try
                    Dim iValid As Boolean = True
                    ' The checks run in order and only the first failure is recorded in
                    ' ValidationError. ValidationError is set only on failure, so it is meaningful
                    ' only when False is returned.
                    If Me.Name.Length = 0 Then
                        Me.ValidationError = Translation.Translator.TranslateObject("Není zadán název modelu!")
                        iValid = False
                    ElseIf Me.DocTypes.Count = 0 Then
                        Me.ValidationError = Translation.Translator.TranslateObject("Je nezbytné vybrat nejméně jeden druh typu dokladu, ze kterého bude generována trasa!")
                        iValid = False
                    ElseIf Me.Items.Count = 0 Then
                        Me.ValidationError = Translation.Translator.TranslateObject("Není vybrán žádný bod. Model trasy nelze uložit!")
                        iValid = False
                    ElseIf Me.Items.FindAll(Function(x) x.MaxDuration <= 0).Count > 0 Then
                        Me.ValidationError = Translation.Translator.TranslateObject("Některá z položek modelu má nastaven čas na 0 minut")
                        iValid = False
                    ElseIf Me.TotalDurationByItems > Me.OptimalizationModelTimeLimitInMinutes Then
                        Me.ValidationError = Translation.Translator.TranslateObject($"Plánovaný model je delší než {OptimalizationModelTimeLimitInHours} hodin. Upravte časové okna tak, aby nejdelší možná délka trasy byla menší než {OptimalizationModelTimeLimitInHours} hodin.")
                        iValid = False
                    Else
                        ' The database is queried only when every local check has passed. The
                        ' model's own ID is excluded, so an existing model can be saved again
                        ' under its current name.
                        SQL.CommandText = "SELECT count(*) FROM DOPRAVA_OptimalizationModels WHERE Nazev=" & SQL.AddParameter("Name", SqlDbType.NVarChar, Me.Name) & " AND ID<>" & Me.ID
                        If SQL.ScalarInt32 > 0 Then
                            Me.ValidationError = Translation.Translator.TranslateObject("Název modelu již existuje v systému, zvolte jiný!")
                            iValid = False
                        ElseIf Me.StartItem Is Nothing OrElse Me.FinishItem Is Nothing OrElse Me.StartItem.IDSelectedType < 0 OrElse Me.FinishItem.IDSelectedType < 0 OrElse Me.Items.Count = 0 Then
                            Me.ValidationError = Translation.Translator.TranslateObject("Trasa musí začínat i končit uživatelským bodem a musí obsahovat alespoň jednu položku modelu!")
                            iValid = False
                        End If
                    End If
                    Return iValid
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Using
        End Function
#End Region

#Region " Mazání modelu "
        Sub [Delete]()
            Try
                ' The model row is removed first and its child tables after it. An exception at
                ' any step is logged and the remaining deletes are skipped.
                Using SQL As New SQLCommand
                    ' Smazání modelu 
                    Database.Table.DeleteRow("DOPRAVA_OptimalizationModels", Me.ID)
                    ' Smazání trasy zákazníků 
                    SQL.CommandText = "DELETE FROM DOPRAVA_OptimalizationModels_UserWaypoints WHERE IDModel=" & Me.ID
                    SQL.ExecuteNonQuery()
                    ' Smazání přiřazení jednotlivých položek do trasy
                    SQL.CommandText = "DELETE FROM DOPRAVA_OptimalizationModels_WaypointsAssignment WHERE IDModel=" & Me.ID
                    SQL.ExecuteNonQuery()
                    ' Smazání použitých typ dokladů 
                    SQL.CommandText = "DELETE FROM DOPRAVA_OptimalizationModels_DocTypes WHERE IDModel=" & Me.ID
                    SQL.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub
#End Region

#Region "Přesouvání a mazání položek"
        ''' <summary>
        ''' Metoda přesune položku modelu na požadovaný index o jednu výše
        ''' </summary>
        ''' <param name="ItemIndex">aktuální index položky</param>
        Public Sub MoveItemUp(ByVal ItemIndex As Integer)
            ' Index 0 cannot move up, and an index past the end is ignored rather than thrown.
            If Me.Items.Count <= 1 Then Exit Sub
            If ItemIndex <= 0 Or ItemIndex > Me.Items.Count - 1 Then Exit Sub

            Try
                Dim Item As OptimalizationModelItem = Me.Items.Item(ItemIndex)
                Me.Items.RemoveAt(ItemIndex)
                ' Example: in [A, B, C], moving index 2 up gives [A, C, B]. Windows and colours
                ' are recounted because both depend on position.
                Me.Items.Insert(ItemIndex - 1, Item)
                Me.CountDurationTimes()
                Me.CountColorsForPriorities()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Metoda přesune položku modelu na požadovaný index o jednu níže
        ''' </summary>
        ''' <param name="ItemIndex">aktuální index položky</param>
        Public Sub MoveItemDown(ByVal ItemIndex As Integer)
            If Me.Items.Count <= 1 Then Exit Sub
            ' The last index cannot move down, so ItemIndex must be below Count - 1.
            If ItemIndex < 0 Or ItemIndex >= Me.Items.Count - 1 Then Exit Sub

            Try
                Dim Item As OptimalizationModelItem = Me.Items.Item(ItemIndex)
                Me.Items.RemoveAt(ItemIndex)
                ' Example: in [A, B, C], moving index 0 down gives [B, A, C], and the recount then
                ' places the FinishPreviousItems barriers and first-priority indexes according to
                ' the new order.
                Me.Items.Insert(ItemIndex + 1, Item)
                Me.CountDurationTimes()
                Me.CountColorsForPriorities()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Metoda smaže požadovanou položku z modelu
        ''' </summary>
        Public Sub DeleteItem(ByVal ItemIndex As Integer)
            If Me.Items.Count = 0 Then Exit Sub
            ' An out-of-range index is ignored here, whereas RemoveItemAt would throw.
            If ItemIndex < 0 Or ItemIndex > Me.Items.Count - 1 Then Exit Sub

            Try
                Me.Items.RemoveAt(ItemIndex)
                Me.CountDurationTimes()
                Me.CountColorsForPriorities()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

    End Class


End Namespace
