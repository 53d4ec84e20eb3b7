' Holds the setup for starting a warehouse inventory in one of three modes and reports whether
' that setup can be started. The outer class loads the warehouse's name and location configuration
' once, hands it to a settings object for each mode, and then answers position lists and validity
' by switching on the chosen mode. Each settings object keeps its own IsValid and ValidityText and
' raises DoRefresh after changing them, and the outer class re-raises every such event. The cycle
' count settings narrow the warehouse's positions through three chained filter stages, each
' recomputed from the stage before it.
Imports Ixleza.ElvaLia

Namespace Warehouse.Inventory
	Public Class CreateOptions
		''' <summary>
		''' Raised when the mode changes and whenever any nested settings object raises its own
		''' DoRefresh; it carries no data, so listeners re-read the properties.
		''' </summary>
		Public Event DoRefresh()


		''' <summary>
		''' Construction runs the whole load at once, and any failure propagates out of New, so no
		''' half-loaded instance reaches the caller.
		''' </summary>
		Sub New(ByVal WarehouseID As Integer)
			Init(WarehouseID)
		End Sub

		''' <summary>
		''' Reads the warehouse name, location level and location system, then passes the same three
		''' values to every mode's settings. IsValidGlobal becomes True only after all three Init
		''' calls finish; on any exception it is set False and the exception is thrown again.
		''' </summary>
		Sub Init(ByVal WarehouseID As Integer)
			Using cmd As New SQLClient.SQLCommand
				Try
					Me.WarehouseID = WarehouseID
					Me.WarehouseName = Company.Warehouse.Name(Me.WarehouseID, True)
					Me.CurrentLocationLevel = Config.Configuration(Of Config.Global.Products.General).O().LocationLevel(Me.WarehouseID)
					Me.CurrentLocationSystem = Config.Configuration(Of Config.Global.Products.General).O().LocationSystem(Me.WarehouseID)

					' Each settings Init may raise DoRefresh, which the outer handlers re-raise;
					' during construction no outside listener can be subscribed yet, so these
					' first events reach none.
					FastInventory.Init(WarehouseID, CurrentLocationLevel, CurrentLocationSystem)
					FullInventory.Init(WarehouseID, CurrentLocationLevel, CurrentLocationSystem)
					CycleCount.Init(WarehouseID, CurrentLocationLevel, CurrentLocationSystem)

					Me.IsValidGlobal = True
				Catch ex As Exception
					Me.IsValidGlobal = False
					Throw ex
				End Try
			End Using
		End Sub



#Region "Properties"
#Region "Options"
		Public Property WarehouseID As Integer = -1
		Public Property WarehouseName As String = ""
		Public Property CurrentLocationLevel As Config.Global.Products.General.WhsLocationLevel = Config.Global.Products.General.WhsLocationLevel._NA
		Public Property CurrentLocationSystem As Config.Global.Products.General.WhsLocationSystem = Config.Global.Products.General.WhsLocationSystem._NA

		''' <summary>
		''' Full inventory is the mode in force until a caller sets another.
		''' </summary>
		Private Property _InventoryType As Inventory.InventoryType = Inventory.InventoryType.FullInventory
		Public Property InventoryType As Inventory.InventoryType
			Get
				Return Me._InventoryType
			End Get
			Set(ByVal value As Inventory.InventoryType)
				' Setting the current value again is a no-op and raises no event.
				If value = Me._InventoryType Then Exit Property
				Me._InventoryType = value
				RaiseEvent DoRefresh()
			End Set
		End Property

		''' <summary>
		''' Position IDs the chosen mode would count: none for the fast mode, every loaded position
		''' for the full mode, and the cycle count's final list, which is the same list object the
		''' cycle settings rebuild, so later recounts change what a caller holding it sees.
		''' </summary>
		Public ReadOnly Property SelectedPositionIDs As List(Of Integer)
			Get
				Select Case InventoryType
					Case Inventory.InventoryType.FastInventory
						Return New List(Of Integer)
					Case Inventory.InventoryType.FullInventory
						' A new list of the SortedList keys, so it comes out in ascending ID
						' order, e.g. positions 7, 3 and 12 give 3, 7, 12.
						Return FullInventory.AllPositions.Keys.ToList
					Case Inventory.InventoryType.CycleCount
						Return CycleCount.SelectedPositionIDs
					Case Else
						Return New List(Of Integer)
				End Select
			End Get
		End Property
		''' <summary>
		''' Only the full mode has a fallback position; every other mode reports -1.
		''' </summary>
		Public ReadOnly Property PositionIDForProductsWithoutPosition As Integer
			Get
				Select Case InventoryType
					Case Inventory.InventoryType.FastInventory
						Return -1
					Case Inventory.InventoryType.FullInventory
						Return FullInventory.PositionIDForProductsWithoutPosition
					Case Inventory.InventoryType.CycleCount
						Return -1
					Case Else
						Return -1
				End Select
			End Get
		End Property

		Public WithEvents FastInventory As New FastInventorySettings
		Public WithEvents FullInventory As New FullInventorySettings
		Public WithEvents CycleCount As New CycleCountSettings
#End Region

		''' <summary>
		''' True once the shared load in Init has succeeded; it gates IsValid for every mode.
		''' </summary>
		Private Property IsValidGlobal As Boolean = False
		''' <summary>
		''' Valid only when the shared load succeeded and the selected mode's own settings are
		''' valid; an unknown mode is never valid. For example, a loaded warehouse in full mode with
		''' no fallback position chosen gives False.
		''' </summary>
		Public ReadOnly Property IsValid As Boolean
			Get
				Select Case Me.InventoryType
					Case Inventory.InventoryType.FastInventory
						Return IsValidGlobal And Me.FastInventory.IsValid
					Case Inventory.InventoryType.FullInventory
						Return IsValidGlobal And Me.FullInventory.IsValid
					Case Inventory.InventoryType.CycleCount
						Return IsValidGlobal And Me.CycleCount.IsValid
					Case Else
						Return False
				End Select
			End Get
		End Property
		''' <summary>
		''' Reports only the selected mode's own reason text, not a failure of the shared load.
		''' </summary>
		Public ReadOnly Property ValidityText As String
			Get
				Select Case Me.InventoryType
					Case Inventory.InventoryType.FastInventory
						Return Me.FastInventory.ValidityText
					Case Inventory.InventoryType.FullInventory
						Return Me.FullInventory.ValidityText
					Case Inventory.InventoryType.CycleCount
						Return Me.CycleCount.ValidityText
					Case Else
						Return ""
				End Select
			End Get
		End Property
#End Region

#Region "Events"
		''' <summary>
		''' The three handlers forward nested DoRefresh events unchanged, so listeners need only
		''' subscribe to the outer object.
		''' </summary>
		Private Sub FastInventory_DoRefresh() Handles FastInventory.DoRefresh
			RaiseEvent DoRefresh()
		End Sub
		Private Sub FullInventory_DoRefresh() Handles FullInventory.DoRefresh
			RaiseEvent DoRefresh()
		End Sub
		Private Sub CycleCount_DoRefresh() Handles CycleCount.DoRefresh
			RaiseEvent DoRefresh()
		End Sub
#End Region


		''' <summary>
		''' Settings for the fast mode; Init leaves it invalid with a fixed translated reason.
		''' </summary>
		Public Class FastInventorySettings
			Public Event DoRefresh()


			Sub Init(ByVal WarehouseID As Integer, ByVal CurrentLocationLevel As Config.Global.Products.General.WhsLocationLevel, ByVal CurrentLocationSystem As Config.Global.Products.General.WhsLocationSystem)
				Using cmd As New SQLClient.SQLCommand
					Try
						Me.WarehouseID = WarehouseID
						Me.LocationLevel = CurrentLocationLevel
						' The source and target location systems both start as the warehouse's
						' current system.
						Me.LocationSystemFrom = CurrentLocationSystem
						Me.LocationSystemTo = CurrentLocationSystem

						Me.IsValid = False
						Me.ValidityText = Culture.Translation.Translator.TranslateObject("Tato funcionalita zatím není implementována.")
					Catch ex As Exception
						Throw ex
					End Try
				End Using
			End Sub



#Region "Properties"
			Public Property IsValid As Boolean = False
			Public Property ValidityText As String = ""

			Public Property WarehouseID As Integer = -1
			Public Property LocationLevel As Config.Global.Products.General.WhsLocationLevel = Config.Global.Products.General.WhsLocationLevel._NA
			Public Property LocationSystemFrom As Config.Global.Products.General.WhsLocationSystem = Config.Global.Products.General.WhsLocationSystem._NA
			Public Property LocationSystemTo As Config.Global.Products.General.WhsLocationSystem = Config.Global.Products.General.WhsLocationSystem._NA
#End Region
		End Class
		''' <summary>
		''' Settings for the full mode: every regular position of the warehouse is counted, and one
		''' fallback position is required for goods that have none.
		''' </summary>
		Public Class FullInventorySettings
			Public Event DoRefresh()


			''' <summary>
			''' Loads the warehouse's regular positions keyed by ID, then evaluates validity.
			''' CheckValidity also runs when loading fails, so the state matches whatever positions
			''' were added before the failure. A second Init on the same instance makes Add throw on
			''' the first repeated ID, since nothing here empties AllPositions.
			''' </summary>
			Sub Init(ByVal WarehouseID As Integer, ByVal CurrentLocationLevel As Config.Global.Products.General.WhsLocationLevel, ByVal CurrentLocationSystem As Config.Global.Products.General.WhsLocationSystem)
				Using cmd As New SQLClient.SQLCommand
					Try
						Me.WarehouseID = WarehouseID
						Me.LocationLevel = CurrentLocationLevel
						Me.LocationSystemFrom = CurrentLocationSystem
						Me.LocationSystemTo = CurrentLocationSystem


						Dim AllPositions = Locations.Position.GetListOfPositions(Me.WarehouseID, False, Locations.PositionType.Regular)
						For Each Position In AllPositions
							Me.AllPositions.Add(Position.ID, New StarterPosition(Position.ID, Position.Name))
						Next

						CheckValidity()
					Catch ex As Exception
						CheckValidity()
						Throw ex
					End Try
				End Using
			End Sub

			''' <summary>
			''' Checks in a fixed order and raises DoRefresh in every branch. An empty position list
			''' wins over the fallback check; otherwise a fallback ID of zero or below is invalid
			''' and any positive one passes, whether or not it is a loaded position. Example: 4
			''' positions and fallback -1 give the fallback message; setting the fallback to 15 then
			''' makes it valid.
			''' </summary>
			Public Sub CheckValidity()
				If AllPositions.Count = 0 Then
					Me.IsValid = False
					Me.ValidityText = Culture.Translation.Translator.TranslateObject("Sklad neobsahuje pozice.")
					RaiseEvent DoRefresh()
				ElseIf Me.PositionIDForProductsWithoutPosition <= 0 Then
					Me.IsValid = False
					Me.ValidityText = Culture.Translation.Translator.TranslateObject("Není vybrána náhradní pozice pro zboží bez pozice.")
					RaiseEvent DoRefresh()
				Else
					Me.IsValid = True
					Me.ValidityText = ""
					RaiseEvent DoRefresh()
				End If
			End Sub


#Region "Properties"
			Public Property IsValid As Boolean = False
			Public Property ValidityText As String = ""

			Public Property WarehouseID As Integer = -1
			Public Property LocationLevel As Config.Global.Products.General.WhsLocationLevel = Config.Global.Products.General.WhsLocationLevel._NA
			Public Property LocationSystemFrom As Config.Global.Products.General.WhsLocationSystem = Config.Global.Products.General.WhsLocationSystem._NA
			Public Property LocationSystemTo As Config.Global.Products.General.WhsLocationSystem = Config.Global.Products.General.WhsLocationSystem._NA

			''' <summary>
			''' Backing value; -1 means no fallback position has been chosen.
			''' </summary>
			Public Property _PositionIDForProductsWithoutPosition As Integer = -1
			''' <summary>
			''' Every set, even of the same value, re-runs CheckValidity and so raises DoRefresh.
			''' </summary>
			Public Property PositionIDForProductsWithoutPosition As Integer
				Get
					Return Me._PositionIDForProductsWithoutPosition
				End Get
				Set(ByVal value As Integer)
					Me._PositionIDForProductsWithoutPosition = value
					CheckValidity()
				End Set
			End Property

			Public Property AllPositions As New SortedList(Of Integer, StarterPosition)
#End Region
		End Class
		''' <summary>
		''' Settings for the cycle count: positions are narrowed in turn by not-checked-since, wrong
		''' quantity and hand selection, and the result is valid only when at least one position
		''' remains.
		''' </summary>
		Public Class CycleCountSettings
			Public Event DoRefresh()


			Sub Init(ByVal WarehouseID As Integer, ByVal CurrentLocationLevel As Config.Global.Products.General.WhsLocationLevel, ByVal CurrentLocationSystem As Config.Global.Products.General.WhsLocationSystem)
				Using cmd As New SQLClient.SQLCommand
					Try
						Me.WarehouseID = WarehouseID
						Me.LocationLevel = CurrentLocationLevel
						Me.LocationSystem = CurrentLocationSystem


						' Same regular-position load as the full mode; Init fills no filter stage,
						' so Load must run afterwards before the final list holds anything.
						Dim AllPositions = Locations.Position.GetListOfPositions(Me.WarehouseID, False, Locations.PositionType.Regular)
						For Each Position In AllPositions
							Me.AllPositions.Add(Position.ID, New StarterPosition(Position.ID, Position.Name))
						Next
					Catch ex As Exception
						Throw ex
					End Try
				End Using
			End Sub
			''' <summary>
			''' Rebuilds the filter stages from the warehouse configuration. With no loaded
			''' positions it does nothing and raises no event. Otherwise errors are logged rather
			''' than thrown and DoRefresh is raised at the end, so on the paths that recount the
			''' event fires twice.
			''' </summary>
			Public Sub Load()
				If Me.AllPositions.Count <> 0 Then
					Me.NotSelectedPositions.Clear()
					Me.SelectedPositions.Clear()

					Using cmd As New SQLClient.SQLCommand
						Try
							' Only the group location level is handled: with no location system it
							' recounts from the loaded positions as they are, a dynamic system
							' first reads flags from the database, and any other system marks the
							' settings invalid.
							Select Case LocationLevel
								Case Config.Global.Products.General.WhsLocationLevel.OnGroup
									Select Case LocationSystem
										Case Config.Global.Products.General.WhsLocationSystem._NA
											ReCountFromNotCheckedOnly()

										Case Config.Global.Products.General.WhsLocationSystem.Dynamic
											' Returns one row per non-deleted position of the
											' warehouse. WrongQuantityOnLocation is 1 when the
											' position holds a dynamic placement of a product
											' group whose stock quantity, summed over the
											' warehouse's cards by parent product, differs from
											' the summed quantity of that group's dynamic
											' placements. LastTimeChecked is always null here.
											cmd.CommandText = "	
	SELECT		SKLAD_CIS_Pozice.ID																		ID, 
				v_LOCATIONS_PositionsWithPattern.Position												Name, 
				null																					LastTimeChecked, 
				CASE WHEN WrongQuantityPosition.ID_Pozice is null THEN 0 ELSE 1 END 	WrongQuantityOnLocation 
	FROM		SKLAD_CIS_Pozice													with (nolock) 
	LEFT JOIN	v_LOCATIONS_PositionsWithPattern									with (nolock)	on	v_LOCATIONS_PositionsWithPattern.ID = SKLAD_CIS_Pozice.ID 
	LEFT JOIN	(	SELECT		SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice 
					FROM		(	SELECT		Stock.ID 
									FROM		(	SELECT		SKLAD_Produkty.ID_Parent									ID, 
																SUM(SKLAD_Karty.MJ_FIFO)									Quantity  
													FROM		SKLAD_Karty															with (nolock)				 
													LEFT JOIN	SKLAD_Produkty														with (nolock)	ON	SKLAD_Produkty.ID = SKLAD_Karty.ID_Produkt  
													WHERE		SKLAD_Karty.ID_Sklad = " & WarehouseID & " 
													GROUP BY	SKLAD_Produkty.ID_Parent 
												) Stock  
									LEFT JOIN	(	SELECT		SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina									ProductGroupID, 
																SUM(SKLAD_Karty_Umisteni_Dynamicke.Qty)										Quantity 
													FROM		SKLAD_Karty_Umisteni_Dynamicke													with (nolock) 
													WHERE		SKLAD_Karty_Umisteni_Dynamicke.ID_Sklad = " & WarehouseID & " 
													GROUP BY	SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina 
												) Location	on	Location.ProductGroupID = Stock.ID 
									WHERE		isnull(Stock.Quantity, 0) <> isnull(Location.Quantity, 0) 
								) WrongQuantityProductGroup 
					LEFT JOIN	SKLAD_Karty_Umisteni_Dynamicke									with (nolock)	on	SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina = WrongQuantityProductGroup.ID  
					GROUP BY	SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice 
				) WrongQuantityPosition	ON	WrongQuantityPosition.ID_Pozice = SKLAD_CIS_Pozice.ID 
	WHERE		SKLAD_CIS_Pozice.ID_SKLAD = " & WarehouseID & "	 
          AND SKLAD_CIS_Pozice.Deleted = 0 "
											Do While cmd.Read
												' A row whose ID is not among the loaded positions
												' throws here; the Catch logs it and the loop stops
												' before any recount.
												Dim Position = Me.AllPositions(cmd.Reader("ID").ToString.ToInt32(-1))
												' A null date becomes Nothing, which the not-checked
												' stage keeps as never checked.
												Position.LastTimeChecked = If(cmd.Reader("LastTimeChecked") Is DBNull.Value, Nothing, cmd.Reader("LastTimeChecked").ToString.ToDate)
												Position.WrongQuantityOnLocation = cmd.Reader("WrongQuantityOnLocation").ToString.ToBoolean
												If Not Me.NotSelectedPositions.ContainsKey(Position.ID) Then Me.NotSelectedPositions.Add(Position.ID, AllPositions(Position.ID))
											Loop
											ReCountFromNotCheckedOnly()

										Case Else
											Me.IsValid = False
											Me.ValidityText = Culture.Translation.Translator.TranslateObject("Na tomto typu skladu není podporována dynamická inventura.")

									End Select

								Case Else
									Me.IsValid = False
									Me.ValidityText = Culture.Translation.Translator.TranslateObject("Na tomto typu skladu není podporována dynamická inventura.")
							End Select
						Catch ex As Exception
							' Failures are logged and not thrown, so callers learn of them only
							' through IsValid and ValidityText.
							Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
						Finally
							RaiseEvent DoRefresh()
						End Try
					End Using
				End If
			End Sub
			''' <summary>
			''' Stage one keeps every position when OnlyNotChecked is off; otherwise it keeps
			''' positions never checked or last checked before OnlyNotCheckedFrom. Example: with the
			''' filter on, a position checked a day before the from-date stays and one checked a day
			''' after drops out. It then runs stage two.
			''' </summary>
			Private Sub ReCountFromNotCheckedOnly()
				Me.SelectedPositionIDsOnlyNotChecked.Clear()
				For Each Position In Me.AllPositions.Values
					If Not Me.OnlyNotChecked OrElse Position.LastTimeChecked = Nothing OrElse Position.LastTimeChecked < Me.OnlyNotCheckedFrom Then
						Me.SelectedPositionIDsOnlyNotChecked.Add(Position.ID, Position)
					End If
				Next
				ReCountFromWrongQuantity()
			End Sub
			''' <summary>
			''' Stage two keeps all stage-one positions or, with OnlyWithWrongQuantity on, only
			''' flagged ones. It also empties the hand selection and puts every stage-two position
			''' back into NotSelectedPositions, so any recount at stage one or two discards
			''' positions picked by hand.
			''' </summary>
			Private Sub ReCountFromWrongQuantity()
				Me.SelectedPositionIDsNotCheckedAndWithWrongQuantity.Clear()
				Me.NotSelectedPositions.Clear()
				Me.SelectedPositions.Clear()
				For Each Position In Me.SelectedPositionIDsOnlyNotChecked.Values
					If Not Me.OnlyWithWrongQuantity OrElse Position.WrongQuantityOnLocation Then
						Me.SelectedPositionIDsNotCheckedAndWithWrongQuantity.Add(Position.ID, Position)
						Me.NotSelectedPositions.Add(Position.ID, Position)
					End If
				Next
				ReCountFromFilteredPositions()
			End Sub
			''' <summary>
			''' Stage three builds the final ID list from stage two, keeping only hand-picked
			''' positions when OnlyFilteredPositions is on, then sets validity and raises DoRefresh.
			''' Example: 6 positions, 2 flagged, both filters on and one flagged position picked
			''' give one ID and IsValid True; unpicking it gives zero and the no-positions message.
			''' </summary>
			Private Sub ReCountFromFilteredPositions()
				Me.SelectedPositionIDs.Clear()
				For Each Position In Me.SelectedPositionIDsNotCheckedAndWithWrongQuantity.Values
					If Not Me.OnlyFilteredPositions OrElse Me.SelectedPositions.ContainsKey(Position.ID) Then Me.SelectedPositionIDs.Add(Position.ID)
				Next
				If Me.SelectedPositionIDs.Count > 0 Then
					Me.IsValid = True
					Me.ValidityText = ""
				Else
					Me.IsValid = False
					Me.ValidityText = Culture.Translation.Translator.TranslateObject("Nejsou vybrány žádné pozice pro kontrolu.")
				End If

				RaiseEvent DoRefresh()
			End Sub

			''' <summary>
			''' Moves positions from not selected to selected and recounts only the last stage. A
			''' position already selected makes Add throw partway through, leaving earlier ones
			''' moved and no recount done.
			''' </summary>
			Public Sub SelectPositions(ByVal Positions As List(Of StarterPosition))
				For Each Position In Positions
					Me.SelectedPositions.Add(Position.ID, Position)
					Me.NotSelectedPositions.Remove(Position.ID)
				Next
				ReCountFromFilteredPositions()
			End Sub
			''' <summary>
			''' The reverse move; a position already in NotSelectedPositions makes Add throw in the
			''' same way.
			''' </summary>
			Public Sub UnSelectPositions(ByVal Positions As List(Of StarterPosition))
				For Each Position In Positions
					Me.NotSelectedPositions.Add(Position.ID, Position)
					Me.SelectedPositions.Remove(Position.ID)
				Next
				ReCountFromFilteredPositions()
			End Sub


#Region "Properties"
			Public Property IsValid As Boolean = False
			Public Property ValidityText As String = ""

			Public Property WarehouseID As Integer = -1
			Public Property LocationLevel As Config.Global.Products.General.WhsLocationLevel = Config.Global.Products.General.WhsLocationLevel._NA
			Public Property LocationSystem As Config.Global.Products.General.WhsLocationSystem = Config.Global.Products.General.WhsLocationSystem._NA


			''' <summary>
			''' Every regular position loaded by Init; the input to stage one.
			''' </summary>
			Public Property AllPositions As New SortedList(Of Integer, StarterPosition)
			''' <summary>
			''' Stage one result, keyed by position ID.
			''' </summary>
			Public Property SelectedPositionIDsOnlyNotChecked As New SortedList(Of Integer, StarterPosition)
			''' <summary>
			''' Stage two result, keyed by position ID.
			''' </summary>
			Public Property SelectedPositionIDsNotCheckedAndWithWrongQuantity As New SortedList(Of Integer, StarterPosition)
			''' <summary>
			''' Stage three result, the IDs the outer class returns for this mode.
			''' </summary>
			Public Property SelectedPositionIDs As New List(Of Integer)
			''' <summary>
			''' Stage-two positions split by hand selection; only SelectedPositions feeds stage
			''' three.
			''' </summary>
			Public Property NotSelectedPositions As New SortedList(Of Integer, StarterPosition)
			Public Property SelectedPositions As New SortedList(Of Integer, StarterPosition)


			''' <summary>
			''' Each filter flag recounts from its own stage, and only when its value actually
			''' changes.
			''' </summary>
			Private Property _OnlyNotChecked As Boolean = False
			Public Property OnlyNotChecked As Boolean
				Get
					Return Me._OnlyNotChecked
				End Get
				Set(ByVal value As Boolean)
					If value = Me._OnlyNotChecked Then Exit Property
					Me._OnlyNotChecked = value
					ReCountFromNotCheckedOnly()
				End Set
			End Property
			''' <summary>
			''' Changing the from-date triggers no recount; it takes effect at the next stage-one
			''' recount.
			''' </summary>
			Public Property OnlyNotCheckedFrom As Date = Nothing

			Public Property _OnlyWithWrongQuantity As Boolean = False
			Public Property OnlyWithWrongQuantity As Boolean
				Get
					Return Me._OnlyWithWrongQuantity
				End Get
				Set(ByVal value As Boolean)
					If value = Me._OnlyWithWrongQuantity Then Exit Property
					Me._OnlyWithWrongQuantity = value
					ReCountFromWrongQuantity()
				End Set
			End Property
			Public Property _OnlyFilteredPositions As Boolean = False
			Public Property OnlyFilteredPositions As Boolean
				Get
					Return Me._OnlyFilteredPositions
				End Get
				Set(ByVal value As Boolean)
					If value = Me._OnlyFilteredPositions Then Exit Property
					Me._OnlyFilteredPositions = value
					ReCountFromFilteredPositions()
				End Set
			End Property
#End Region
		End Class
	End Class
End Namespace
