Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.MainWindow
Imports Ixleza.ERP.Warehouse.Materials
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Beacon
Imports Ixleza.ERP.Config.Global.Products
Imports Ixleza.ERP.Units.Currency
Imports Ixleza.ERP.Units.SystemInfo
Imports System.Text.Json
Imports Newtonsoft.Json

Namespace Warehouse.Inventory
	''' <summary>
	''' One row of INVENTURA_Dynamic_Inventory. Every ID property uses -1 for "not set", and ID &gt;
	''' 0 is the test for a stored inventory throughout.
	''' </summary>
	Public Class DynamicInventory
		'------------------------------------------------------------------------------------------------------------------------
		Public Class UnfinishedPhaseTwoInfo
			''' <summary>
			''' A sorted set, so the same product description is listed once however many rows
			''' produce it.
			''' </summary>
			Public Property ItemsWithoutPrice As New SortedSet(Of String)

			''' <summary>
			''' Shows at most the first three entries in sorted order, one per line, then "..." when
			''' there are more. For example, 5 items give 3 lines plus "...", and an empty set gives
			''' "".
			''' </summary>
			Public Function GetShortInfo() As String
				Dim Info As String = ""

				' Each step checks the count before reading that index, so a set with one or two
				' entries stops early and never reads a position it does not have.
				If ItemsWithoutPrice.Count > 0 Then
					Info = ItemsWithoutPrice(0)
				End If

				If ItemsWithoutPrice.Count > 1 Then
					Info = Info & vbNewLine & ItemsWithoutPrice(1)
				End If

				If ItemsWithoutPrice.Count > 2 Then
					Info = Info & vbNewLine & ItemsWithoutPrice(2)
				End If

				' The marker needs a fourth entry: exactly three entries give three lines with no
				' "...", while four or more give the three lines and then "...".
				If ItemsWithoutPrice.Count > 3 Then
					Info = Info & vbNewLine & "..."
				End If

				Return Info
			End Function

			''' <summary>
			''' All entries in sorted order, one per line; empty when there are none.
			''' </summary>
			Public Function GetFullInfo() As String
				' String.Join walks the set in its sort order and puts line breaks only between
				' entries, so a single entry comes back alone with no trailing break.
				Return String.Join(vbNewLine, ItemsWithoutPrice)
			End Function
		End Class
		'------------------------------------------------------------------------------------------------------------------------
		Public Class ConvertorPosition
			''' <summary>
			''' -1 marks "no position". StoreMatches writes a row with this ID and empty Text when
			''' an item is matched to nothing.
			''' </summary>
			Public Property ID As Int32 = -1
			Public Property Text As String = ""

			''' <summary>
			''' Leaves ID at -1 and Text at "". The Position property initializers of ConvertorItem
			''' and ConvertorMatchRow rely on this constructor.
			''' </summary>
			Sub New()
			End Sub

			Sub New(ByVal ID As Int32, ByVal Text As String)
				Me.ID = ID
				Me.Text = Text
			End Sub
		End Class
		'------------------------------------------------------------------------------------------------------------------------
		Public Class ConvertorItem
			''' <summary>
			''' ID is the row ID in INVENTURA_Dynamic_Convertor_Items. StoreMatches writes it as
			''' ItemID, and Convertor_LoadMatches reads it back through Matches.ItemID.
			''' </summary>
			Public Property ID As Int32 = -1
			Public Property InventoryID As Int32 = -1
			Public Property Position As New ConvertorPosition

			''' <summary>
			''' The Position initializer has already created an object before this body runs, so the
			''' constructor fills that object in place instead of replacing it.
			''' </summary>
			Sub New(ByVal ID As Int32, ByVal InventoryID As Int32, ByVal PositionID As Int32, ByVal PositionText As String)
				Me.ID = ID
				Me.InventoryID = InventoryID
				Me.Position.ID = PositionID
				Me.Position.Text = PositionText
			End Sub
		End Class
		'------------------------------------------------------------------------------------------------------------------------
		Public Class ConvertorMatchRow
            ''' <summary>
            ''' ID is the row ID in INVENTURA_Dynamic_Convertor_Matches, and the same number is used
            ''' as this row's key in ConvertorMatch.Rows.
            ''' </summary>
            Public Property ID As Int32 = -1
            Public Property InsertType As ConvertorItemInsertType = ConvertorItemInsertType._NA
            ''' <summary>
            ''' Holds the InsertUserID of the stored row. StoreMatches sets it to the session user
            ''' who wrote the row.
            ''' </summary>
            Public Property UserID As Int32 = -1
            Public Property Position As New ConvertorPosition

			Sub New()
			End Sub

            ''' <summary>
            ''' Fills the initializer-created Position in place, the same way ConvertorItem's
            ''' constructor does.
            ''' </summary>
            Sub New(ByVal ID As Int32, ByVal InsertType As ConvertorItemInsertType, ByVal UserID As Int32, ByVal PositionID As Int32, ByVal PositionText As String)
                Me.ID = ID
                Me.InsertType = InsertType
                Me.UserID = UserID
                Me.Position.ID = PositionID
                Me.Position.Text = PositionText
            End Sub

        End Class
		'------------------------------------------------------------------------------------------------------------------------
		Public Class ConvertorMatch
			''' <summary>
			''' With Item left Nothing, IsMatchable is false, so StoreMatches writes nothing and
			''' never reaches Item.ID. Convertor_LoadMatches always sets Item.
			''' </summary>
			Public Property Item As ConvertorItem = Nothing
            ''' <summary>
            ''' Pending target positions that are not stored yet. StoreMatches writes one row per
            ''' entry in list order and clears the list only after every entry is written.
            ''' </summary>
            Public Property PositionsToMatch As New List(Of ConvertorPosition)
            ''' <summary>
            ''' Passed to Convertor_DeleteMatches when StoreMatches rolls back.
            ''' Convertor_LoadMatches fills it with the InventoryID of the item's inventory.
            ''' </summary>
            Public Property InventoryIDForStoringMatches As Int32 = -1
			''' <summary>
			''' Written as InsertType on every row StoreMatches stores. Matches built by
			''' Convertor_LoadMatches carry _NA here.
			''' </summary>
			Public Property InsertTypeForStoringMatches As ConvertorItemInsertType = ConvertorItemInsertType._NA

            ''' <summary>
            ''' Keyed by match row ID, so the Position* lists below come out in ascending row ID
            ''' order.
            ''' </summary>
            Public Property Rows As New SortedList(Of Int32, ConvertorMatchRow)

            ''' <summary>
            ''' Returns the source item's position text, or "" when no item is set.
            ''' </summary>
            Public ReadOnly Property PositionFromText As String
                Get
                    If Item Is Nothing Then
                        Return ""
                    Else
                        Return Item.Position.Text
                    End If
                End Get
            End Property

            ''' <summary>
            ''' Joins the pending positions with ", " in list order; for example, "A1" then "B2"
            ''' gives "A1, B2". The separator test looks at the text built so far, so if the first
            ''' text is empty the next one is written without a leading comma.
            ''' </summary>
            Public ReadOnly Property PositionsToMatchText As String
                Get
                    Dim Text As String = ""

                    For Each Position As ConvertorPosition In PositionsToMatch
                        Text = Text & If(Text.Length = 0, Position.Text, ", " & Position.Text)
                    Next

                    Return Text
                End Get
            End Property

            ''' <summary>
            ''' Uses stored rows in ascending row ID order. A -1 "no position" row adds an empty
            ''' text, so that item shows "".
            ''' </summary>
            Public ReadOnly Property PositionToText As String
                Get
                    Dim Text As String = ""

                    For Each Row As ConvertorMatchRow In Rows.Values
                        Text = Text & If(Text.Length = 0, Row.Position.Text, ", " & Row.Position.Text)
                    Next

                    Return Text
                End Get
            End Property

            ''' <summary>
            ''' Row IDs come out in ascending order, and a "no position" row contributes -1 to the
            ''' list.
            ''' </summary>
            Public ReadOnly Property PositionToIDs As List(Of Int32)
                Get
                    Dim IDs As New List(Of Int32)

                    For Each Row As ConvertorMatchRow In Rows.Values
                        IDs.Add(Row.Position.ID)
                    Next

                    Return IDs
                End Get
            End Property

            ''' <summary>
            ''' True once the item has at least one stored row, even if that row is the PositionID
            ''' -1 "no position" row.
            ''' </summary>
            Public ReadOnly Property IsMatched As Boolean
				Get
					' When Item is Nothing, both IsMatched and IsMatchable return false, so the
					' two are not exact opposites. For a set Item, they always disagree.
					If Item Is Nothing Then
						Return False

                    ElseIf Rows.Count = 0 Then
                        Return False

                    Else
                        Return True
					End If
				End Get
			End Property

			''' <summary>
			''' True only for an item with no stored rows. StoreMatches therefore never adds rows to
			''' an item that is already matched.
			''' </summary>
			Public ReadOnly Property IsMatchable As Boolean
				Get
					If Item Is Nothing Then
						Return False

                    ElseIf Rows.Count > 0 Then
                        Return False

                    Else
                        Return True
					End If
				End Get
			End Property

			''' <summary>
			''' Item is not set here; the caller assigns it afterwards, as Convertor_LoadMatches
			''' does.
			''' </summary>
			Sub New(ByVal InventoryIDForStoringMatches As Int32, ByVal InsertTypeForStoringMatches As ConvertorItemInsertType)
				Me.InventoryIDForStoringMatches = InventoryIDForStoringMatches
                Me.InsertTypeForStoringMatches = InsertTypeForStoringMatches
            End Sub

			''' <summary>
			''' Writes the pending PositionsToMatch as match rows, but only while the item has no
			''' stored rows yet. An empty PositionsToMatch still stores one row with PositionID -1
			''' and empty text, and that row alone makes IsMatched true. Each row is first created
			''' by Table.AddRow and then filled by an UPDATE. A RowID of 0 or less is skipped
			''' silently. Errors are logged and not rethrown; rows stored before a failure are
			''' removed again from the table and from Rows, so IsMatched stays false and a later
			''' call can store them all, and PositionsToMatch is left uncleared.
			''' </summary>
			Public Sub StoreMatches()
				' One command is reused for every UPDATE in this method. Its parameters are
				' cleared after each execution so the same names can be added again.
				Using SQLCommand As New SQLCommand
					Try
                        ' For a set Item, both tests reduce to Rows.Count = 0, which means every
                        ' row in Rows after this point was stored during this call.
                        If IsMatchable And Not IsMatched Then

                            If PositionsToMatch.Count = 0 Then
                                ' Table.AddRow creates the row first, and its result, converted
                                ' with CInt, is taken as the new row's ID. The UPDATE below then
                                ' fills the columns of that row only.
                                Dim RowID As Int32 = CInt(Table.AddRow("INVENTURA_Dynamic_Convertor_Matches"))

                                If RowID > 0 Then
                                    ' Only the row ID is concatenated into the text; every stored
                                    ' value goes through a parameter. InsertDate is the client's
                                    ' Date.Now, not the server time.
                                    SQLCommand.CommandText = vbNewLine &
															 vbTab & "UPDATE		INVENTURA_Dynamic_Convertor_Matches " & vbNewLine &
															 vbTab & "SET			ItemID				= " & SQLCommand.AddParameter("@ItemID", SqlDbType.Int, Item.ID) & ", " & vbNewLine &
															 vbTab & "			InsertType			= " & SQLCommand.AddParameter("@InsertType", SqlDbType.Int, InsertTypeForStoringMatches) & ", " & vbNewLine &
															 vbTab & "			InsertUserID		= " & SQLCommand.AddParameter("@InsertUserID", SqlDbType.Int, Session.Info.User.ID) & ", " & vbNewLine &
															 vbTab & "			InsertDate			= " & SQLCommand.AddParameter("@InsertDate", SqlDbType.DateTime, Date.Now) & ", " & vbNewLine &
                                                             vbTab & "			PositionID			= " & SQLCommand.AddParameter("@PositionID", SqlDbType.Int, -1) & ", " & vbNewLine &
					 										 vbTab & "			PositionText		= " & SQLCommand.AddParameter("@PositionText", SqlDbType.NVarChar, "") & " " & vbNewLine &
														     vbTab & "WHERE		ID = " & RowID & " "
                                    SQLCommand.ExecuteNonQuery()
                                    SQLCommand.Parameters.Clear()

                                    ' Rows mirrors the stored row, so IsMatched turns true without
                                    ' a reload.
                                    Rows.Add(RowID, New ConvertorMatchRow(RowID, InsertTypeForStoringMatches, Session.Info.User.ID, -1, ""))
                                End If

                            Else
                                For Each Position As ConvertorPosition In PositionsToMatch
                                    ' Each position gets its own new row, so three pending
                                    ' positions produce three rows under the same ItemID.
                                    Dim RowID As Int32 = CInt(Table.AddRow("INVENTURA_Dynamic_Convertor_Matches"))

                                    If RowID > 0 Then
                                        ' This UPDATE matches the one for the empty case except
                                        ' for PositionID and PositionText, which come from the
                                        ' current position.
                                        SQLCommand.CommandText = vbNewLine &
																 vbTab & "UPDATE		INVENTURA_Dynamic_Convertor_Matches " & vbNewLine &
																 vbTab & "SET			ItemID				= " & SQLCommand.AddParameter("@ItemID", SqlDbType.Int, Item.ID) & ", " & vbNewLine &
																 vbTab & "			InsertType			= " & SQLCommand.AddParameter("@InsertType", SqlDbType.Int, InsertTypeForStoringMatches) & ", " & vbNewLine &
																 vbTab & "			InsertUserID		= " & SQLCommand.AddParameter("@InsertUserID", SqlDbType.Int, Session.Info.User.ID) & ", " & vbNewLine &
																 vbTab & "			InsertDate			= " & SQLCommand.AddParameter("@InsertDate", SqlDbType.DateTime, Date.Now) & ", " & vbNewLine &
																 vbTab & "			PositionID			= " & SQLCommand.AddParameter("@PositionID", SqlDbType.Int, Position.ID) & ", " & vbNewLine &
					 											 vbTab & "			PositionText		= " & SQLCommand.AddParameter("@PositionText", SqlDbType.NVarChar, Position.Text) & " " & vbNewLine &
															     vbTab & "WHERE		ID = " & RowID & " "
                                        SQLCommand.ExecuteNonQuery()
                                        ' Clearing the parameters lets the next loop pass add the
                                        ' same parameter names again on the reused command.
                                        SQLCommand.Parameters.Clear()

                                        ' A row enters Rows only after its UPDATE has run. The
                                        ' rollback in the Catch therefore deletes only rows whose
                                        ' columns were written.
                                        Rows.Add(RowID, New ConvertorMatchRow(RowID, InsertTypeForStoringMatches, Session.Info.User.ID, Position.ID, Position.Text))
                                    End If
                                Next
                            End If

                            ' Cleared only after every position is written. A later call stores
                            ' nothing, because IsMatchable is now false.
                            PositionsToMatch.Clear()
                        End If

                    Catch ex As Exception
                        ' The error is logged before the rollback is attempted, so the log shows
                        ' the cause even if the delete also fails.
                        Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                        ' Rows held nothing when this call began, so its keys are exactly the rows
                        ' written in this call. Those are the ones deleted again.
                        If DynamicInventory.Convertor_DeleteMatches(InventoryIDForStoringMatches, Rows.Keys.ToList) Then
                            ' Rows is cleared only when the delete reports success. If the delete
                            ' fails, Rows keeps its entries, IsMatched stays true, and later calls
                            ' store nothing.
                            Rows.Clear()
                        End If
					End Try
				End Using
			End Sub

        End Class
        '------------------------------------------------------------------------------------------------------------------------
		Public Property ID As Int32 = -1
		''' <summary>
		''' WarehouseID filters the warehouse's positions in Convertor_ReloadItems and in the used
		''' and unused position queries.
		''' </summary>
		Public Property WarehouseID As Int32 = -1
		Public Property WarehouseName As String = ""
		''' <summary>
		''' Source location system. The items query and Convertor_ReloadItems branch on this value.
		''' LoadInventory replaces a stored -1 with LocationSystemID.
		''' </summary>
		Public Property LocationSystemFromID As Int32 = -1
		Public Property LocationSystemFrom As String = ""
		''' <summary>
		''' Target location system. The used, unused and matches queries test this value, and the
		''' two position queries choose their SQL by it.
		''' </summary>
		Public Property LocationSystemID As Int32 = -1
		Public Property LocationSystem As String = ""
		''' <summary>
		''' UpdateNote stores at most 250 characters of a note. That method is Shared and does not
		''' change this property on any instance.
		''' </summary>
		Public Property Note As String = ""
		Public Property CreatedDate As Date? = Nothing
		Public Property CreatedUserID As Int32 = -1
		Public Property CreatedUserName As String = ""
		''' <summary>
		''' Only a FullInventory has this value written by CreateInventory. The other types keep
		''' whatever value the new row has.
		''' </summary>
		Public Property TemporaryPositionID As Int32 = -1
		''' <summary>
		''' FinishFirstPhase sets only this flag in memory. The Date, UserID and UserName fields
		''' keep the values they had when the inventory was loaded.
		''' </summary>
		Public Property FirstPhaseFinished As Boolean = False
		Public Property FirstPhaseFinishedDate As Date? = Nothing
		Public Property FirstPhaseFinishedUserID As Int32 = -1
		Public Property FirstPhaseFinishedUserName As String = ""
		''' <summary>
		''' Stored in the FinnishedDate and FinnishedUserID columns. Once true, every
		''' Convertor_GetSQLSelect method returns a new SQLQuery without setting SelectionPart or
		''' OrderByPart.
		''' </summary>
		Public Property SecondPhaseFinished As Boolean = False
		Public Property SecondPhaseFinishedDate As Date? = Nothing
		Public Property SecondPhaseFinishedUserID As Int32 = -1
		Public Property SecondPhaseFinishedUserName As String = ""
		''' <summary>
		''' Every convertor query requires FastInventory. For the FullInventory default and for
		''' CycleCount, they return a new SQLQuery without setting any part.
		''' </summary>
		Public Property InventoryType As InventoryType = InventoryType.FullInventory
		Public Property PhysicalCorrectionsProtocolID As Int32 = -1
		Public Property PositionCorrectionsProtocolID As Int32 = -1
		Public Property InventoryOrderIDs As New SortedList(Of Int32, PositionOrderItem)

		''' <summary>
		''' Raised from eh_eEventHandled when the global INVENTORY_InventoryOrderChanged event
		''' arrives through SystemEvents.
		''' </summary>
		Public Event PositionOrderChanged()
		''' <summary>
		''' Raised from eh_eEventHandled when the global INVENTORY_LocationOrderChanged event
		''' arrives.
		''' </summary>
		Public Event LocationOrderChanged()
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Function CreateInventory(ByVal CreateOptions As CreateOptions) As Int32
			Using SQLCommand As New SQLCommand
				Try
					' Invalid options are rejected before anything is written, so no empty row is
					' left behind.
					If Not CreateOptions.IsValid Then
						Return -1
					End If

					Dim InventoryID As Int32 = CInt(Table.AddRow("INVENTURA_Dynamic_Inventory"))

					' An ID of 0 or less means AddRow produced no usable row, so no UPDATE runs
					' and -1 is returned.
					If InventoryID > 0 Then
						' For a type that is none of the three listed cases, no UPDATE runs, yet
						' the ID of the blank row is still returned.
						Select Case CreateOptions.InventoryType
							Case InventoryType.FastInventory
								' The from and to location systems are read from the FastInventory
								' options. TemporaryPositionID is not written for this type.
								SQLCommand.CommandText &= vbNewLine &
														  vbTab & "UPDATE		INVENTURA_Dynamic_Inventory " & vbNewLine &
														  vbTab & "SET			InventoryType			= " & SQLCommand.AddParameter("@InventoryType", SqlDbType.Int, CreateOptions.InventoryType) & ", " & vbNewLine &
														  vbTab & "			WarehouseID				= " & SQLCommand.AddParameter("@WarehouseID", SqlDbType.Int, CreateOptions.WarehouseID) & ", " & vbNewLine &
														  vbTab & "			LocationSystemFromID	= " & SQLCommand.AddParameter("@LocationSystemFromID", SqlDbType.Int, CreateOptions.FastInventory.LocationSystemFrom) & ", " & vbNewLine &
														  vbTab & "			LocationSystemID		= " & SQLCommand.AddParameter("@LocationSystemID", SqlDbType.Int, CreateOptions.FastInventory.LocationSystemTo) & ", " & vbNewLine &
														  vbTab & "			CreatedDate				= " & SQLCommand.AddParameter("@CreatedDate", SqlDbType.DateTime, Date.Now) & ", " & vbNewLine &
														  vbTab & "			CreatedUserID			= " & SQLCommand.AddParameter("@CreatedUserID", SqlDbType.Int, Session.Info.User.ID) & " " & vbNewLine &
														  vbTab & "WHERE		ID = " & InventoryID & " "
								SQLCommand.ExecuteNonQuery()

							' Only a full inventory stores TemporaryPositionID, the position for
							' products that have none.
							Case InventoryType.FullInventory
								SQLCommand.CommandText &= vbNewLine &
														  vbTab & "UPDATE		INVENTURA_Dynamic_Inventory " & vbNewLine &
														  vbTab & "SET			InventoryType			= " & SQLCommand.AddParameter("@InventoryType", SqlDbType.Int, CreateOptions.InventoryType) & ", " & vbNewLine &
														  vbTab & "			WarehouseID				= " & SQLCommand.AddParameter("@WarehouseID", SqlDbType.Int, CreateOptions.WarehouseID) & ", " & vbNewLine &
														  vbTab & "			LocationSystemFromID	= " & SQLCommand.AddParameter("@LocationSystemFromID", SqlDbType.Int, CreateOptions.FullInventory.LocationSystemFrom) & ", " & vbNewLine &
														  vbTab & "			LocationSystemID		= " & SQLCommand.AddParameter("@LocationSystemID", SqlDbType.Int, CreateOptions.FullInventory.LocationSystemTo) & ", " & vbNewLine &
														  vbTab & "			CreatedDate				= " & SQLCommand.AddParameter("@CreatedDate", SqlDbType.DateTime, Date.Now) & ", " & vbNewLine &
														  vbTab & "			CreatedUserID			= " & SQLCommand.AddParameter("@CreatedUserID", SqlDbType.Int, Session.Info.User.ID) & ", " & vbNewLine &
														  vbTab & "			TemporaryPositionID		= " & SQLCommand.AddParameter("@TemporaryPositionID", SqlDbType.Int, CreateOptions.FullInventory.PositionIDForProductsWithoutPosition) & " " & vbNewLine &
														  vbTab & "WHERE		ID = " & InventoryID & " "
								SQLCommand.ExecuteNonQuery()

							' A cycle count has a single location system, so only LocationSystemID
							' is written.
							Case InventoryType.CycleCount
								SQLCommand.CommandText &= vbNewLine &
														  vbTab & "UPDATE		INVENTURA_Dynamic_Inventory " & vbNewLine &
														  vbTab & "SET			InventoryType			= " & SQLCommand.AddParameter("@InventoryType", SqlDbType.Int, CreateOptions.InventoryType) & ", " & vbNewLine &
														  vbTab & "			WarehouseID				= " & SQLCommand.AddParameter("@WarehouseID", SqlDbType.Int, CreateOptions.WarehouseID) & ", " & vbNewLine &
														  vbTab & "			LocationSystemID		= " & SQLCommand.AddParameter("@LocationSystemID", SqlDbType.Int, CreateOptions.CycleCount.LocationSystem) & ", " & vbNewLine &
														  vbTab & "			CreatedDate				= " & SQLCommand.AddParameter("@CreatedDate", SqlDbType.DateTime, Date.Now) & ", " & vbNewLine &
														  vbTab & "			CreatedUserID			= " & SQLCommand.AddParameter("@CreatedUserID", SqlDbType.Int, Session.Info.User.ID) & " " & vbNewLine &
														  vbTab & "WHERE		ID = " & InventoryID & " "
								SQLCommand.ExecuteNonQuery()
						End Select

						' The ID is returned only after the UPDATE has run without raising an
						' error.
						Return InventoryID
					End If

					Return -1

				Catch ex As Exception
					' Every error is logged and turned into -1, so callers test the result instead
					' of catching exceptions.
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return -1
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Function LoadInventory(ByVal InventoryID As Int32) As DynamicInventory
			' Returns a fresh instance with ID -1 when no row is found or an error occurs, so
			' callers check ID > 0 rather than Nothing.
			Using SQLCommand As New SQLCommand
				Try
					' WarehouseName is built as "(number) name" with each part defaulted to an
					' empty string. For example, number 01 and name Main give "(01) Main", and a
					' missing warehouse gives "()" after the Trim below.
					SQLCommand.CommandText &= vbNewLine &
											  vbTab & "SELECT		INVENTURA_Dynamic_Inventory.ID																			ID, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.InventoryType																InventoryType, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.WarehouseID																	WarehouseID, " & vbNewLine &
											  vbTab & "			'(' + isnull(PROVOZOVNY_CIS_Sklady.Number, '') + ') ' + isnull(PROVOZOVNY_CIS_Sklady.Name, '')			WarehouseName, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.LocationSystemFromID														LocationSystemFromID, " & vbNewLine &
											  vbTab & "			" & Translation.SQLTranslator.TSQLWarehouseLocationSystem("INVENTURA_Dynamic_Inventory.LocationSystemFromID", "") & "	LocationSystemFrom, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.LocationSystemID															LocationSystemID, " & vbNewLine &
											  vbTab & "			" & Translation.SQLTranslator.TSQLWarehouseLocationSystem("INVENTURA_Dynamic_Inventory.LocationSystemID", "") & "	LocationSystem, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.Note																		Note, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.CreatedDate																	CreatedDate, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.CreatedUserID																CreatedUserID, " & vbNewLine &
											  vbTab & "			isnull(CreatedUser.Uzivatel, '')																		CreatedUserName, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.TemporaryPositionID															TemporaryPositionID, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.FirstPhaseFinished															FirstPhaseFinished, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.FirstPhaseFinishedDate														FirstPhaseFinishedDate, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.FirstPhaseFinishedUserID													FirstPhaseFinishedUserID, " & vbNewLine &
											  vbTab & "			isnull(FirstPhaseFinishedUser.Uzivatel, '')																FirstPhaseFinishedUserName, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.SecondPhaseFinished															SecondPhaseFinished, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.FinnishedDate																SecondPhaseFinishedDate, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.FinnishedUserID																SecondPhaseFinishedUserID, " & vbNewLine &
											  vbTab & "			isnull(SecondPhaseFinishedUser.Uzivatel, '')															SecondPhaseFinishedUserName, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.PositionCorrectionsProtocolID												PositionCorrectionsProtocolID, " & vbNewLine &
											  vbTab & "			INVENTURA_Dynamic_Inventory.PhysicalCorrectionsProtocolID												PhysicalCorrectionsProtocolID " & vbNewLine &
											  vbTab & "FROM		INVENTURA_Dynamic_Inventory						WITH (NOLOCK) " & vbNewLine &
											  vbTab & "LEFT JOIN	PROVOZOVNY_CIS_Sklady							WITH (NOLOCK) ON PROVOZOVNY_CIS_Sklady.ID = INVENTURA_Dynamic_Inventory.WarehouseID " & vbNewLine &
											  vbTab & "LEFT JOIN	v_UZIVATELE_Jmeno	CreatedUser					WITH (NOLOCK) ON CreatedUser.ID = INVENTURA_Dynamic_Inventory.CreatedUserID " & vbNewLine &
											  vbTab & "LEFT JOIN	v_UZIVATELE_Jmeno	FirstPhaseFinishedUser		WITH (NOLOCK) ON FirstPhaseFinishedUser.ID = INVENTURA_Dynamic_Inventory.FirstPhaseFinishedUserID " & vbNewLine &
											  vbTab & "LEFT JOIN	v_UZIVATELE_Jmeno	SecondPhaseFinishedUser		WITH (NOLOCK) ON SecondPhaseFinishedUser.ID = INVENTURA_Dynamic_Inventory.FinnishedUserID " & vbNewLine &
											  vbTab & "WHERE		INVENTURA_Dynamic_Inventory.ID = @ID  "
					' Unlike the other methods here, the ID is bound as a parameter instead of
					' being concatenated into the text.
					SQLCommand.Parameters.AddWithValue("@ID", InventoryID)

					' Only the first row returned is read.
					If SQLCommand.Read() Then
						Dim Inventory As New DynamicInventory

						' Every value is read through its string form and then converted, so a
						' DBNull column is converted from its string form.
						Inventory.ID = SQLCommand.Reader("ID").ToString.ToInt32(-1)
						' InventoryType is cast straight to the enum with no range check, so a
						' stored number that has no enum member is kept as is.
						Inventory.InventoryType = CType(SQLCommand.Reader("InventoryType").ToString.ToInt32(), InventoryType)
						Inventory.WarehouseID = SQLCommand.Reader("WarehouseID").ToString.ToInt32(-1)
						Inventory.WarehouseName = SQLCommand.Reader("WarehouseName").ToString.Trim
						Inventory.LocationSystemFromID = SQLCommand.Reader("LocationSystemFromID").ToString.ToInt32(-1)
						Inventory.LocationSystemFrom = SQLCommand.Reader("LocationSystemFrom").ToString.Trim
						Inventory.LocationSystemID = SQLCommand.Reader("LocationSystemID").ToString.ToInt32(-1)
						Inventory.LocationSystem = SQLCommand.Reader("LocationSystem").ToString.Trim

						' When no source location system is stored (-1), the target system is used
						' as the source as well. CreateInventory never writes LocationSystemFromID
						' for a cycle count.
						If Inventory.LocationSystemFromID = -1 Then
							Inventory.LocationSystemFromID = Inventory.LocationSystemID
							Inventory.LocationSystemFrom = Inventory.LocationSystem
						End If

						Inventory.Note = SQLCommand.Reader("Note").ToString.Trim
						' A DBNull date becomes Date.MinValue, not Nothing, so HasValue is true
						' after a load. Test for Date.MinValue to find "never set".
						Inventory.CreatedDate = If(SQLCommand.Reader("CreatedDate") Is DBNull.Value, Date.MinValue, SQLCommand.Reader("CreatedDate").ToString.ToDate)
						Inventory.CreatedUserID = SQLCommand.Reader("CreatedUserID").ToString.ToInt32(-1)
						Inventory.CreatedUserName = SQLCommand.Reader("CreatedUserName").ToString.Trim
						Inventory.TemporaryPositionID = SQLCommand.Reader("TemporaryPositionID").ToString.ToInt32(-1)
						' The bit column is read as text and converted with ToBoolean.
						Inventory.FirstPhaseFinished = SQLCommand.Reader("FirstPhaseFinished").ToString.ToBoolean
						Inventory.FirstPhaseFinishedDate = If(SQLCommand.Reader("FirstPhaseFinishedDate") Is DBNull.Value, Date.MinValue, SQLCommand.Reader("FirstPhaseFinishedDate").ToString.ToDate)
						Inventory.FirstPhaseFinishedUserID = SQLCommand.Reader("FirstPhaseFinishedUserID").ToString.ToInt32(-1)
						Inventory.FirstPhaseFinishedUserName = SQLCommand.Reader("FirstPhaseFinishedUserName").ToString.Trim
						Inventory.SecondPhaseFinished = SQLCommand.Reader("SecondPhaseFinished").ToString.ToBoolean
						Inventory.SecondPhaseFinishedDate = If(SQLCommand.Reader("SecondPhaseFinishedDate") Is DBNull.Value, Date.MinValue, SQLCommand.Reader("SecondPhaseFinishedDate").ToString.ToDate)
						Inventory.SecondPhaseFinishedUserID = SQLCommand.Reader("SecondPhaseFinishedUserID").ToString.ToInt32(-1)
						Inventory.SecondPhaseFinishedUserName = SQLCommand.Reader("SecondPhaseFinishedUserName").ToString.Trim
						Inventory.PositionCorrectionsProtocolID = SQLCommand.Reader("PositionCorrectionsProtocolID").ToString.ToInt32(-1)
						Inventory.PhysicalCorrectionsProtocolID = SQLCommand.Reader("PhysicalCorrectionsProtocolID").ToString.ToInt32(-1)

						Return Inventory
					End If

					' No matching row gives a blank instance whose ID is -1.
					Return New DynamicInventory

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return New DynamicInventory
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Sub UpdateNote(ByVal InventoryID As Int32, ByVal Note As String)
			Using SQLCommand As New SQLCommand
				Try
					' IDs of 0 or less are ignored, so an unsaved inventory's note is never
					' written.
					If InventoryID > 0 Then
						SQLCommand.CommandText = " " & vbNewLine &
												 vbTab & "UPDATE		INVENTURA_Dynamic_Inventory " & vbNewLine &
												 vbTab & "SET			Note = " & SQLCommand.AddParameter("@Note", SqlDbType.NVarChar, Left(Note, 250)) & " " & vbNewLine &
												 vbTab & "WHERE		ID = " & InventoryID & " "
						' The note is cut to its first 250 characters before binding; for example,
						' a 300-character note stores characters 1 to 250.
						SQLCommand.ExecuteNonQuery()
					End If

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
		End Sub
		'------------------------------------------------------------------------------------------------------------------------
		Public Sub FinishFirstPhase()
			Using SQLCommand As New SQLCommand
				Try
					' Nothing happens for an unsaved inventory. No check is made whether the phase
					' is already finished, so a second call overwrites the stored date and user.
					If ID > 0 Then
						' The date comes from the server's GetDate(), not the client clock. The
						' user ID is concatenated into the text.
						SQLCommand.CommandText = " " & vbNewLine &
												 vbTab & "UPDATE		INVENTURA_Dynamic_Inventory " & vbNewLine &
												 vbTab & "SET			FirstPhaseFinished = 1, " & vbNewLine &
												 vbTab & "			FirstPhaseFinishedDate = GetDate(), " & vbNewLine &
												 vbTab & "			FirstPhaseFinishedUserID = " & Session.Info.User.ID & " " & vbNewLine &
												 vbTab & "WHERE		ID = " & ID & " "
						SQLCommand.ExecuteNonQuery()

						' The flag is set only after the UPDATE succeeds. On an error the Catch
						' skips this line and the flag stays false.
						FirstPhaseFinished = True
					End If

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
		End Sub
		'------------------------------------------------------------------------------------------------------------------------
		Public Sub FinishSecondPhase()
			Using SQLCommand As New SQLCommand
				Try
					If ID > 0 Then
						' Same pattern as FinishFirstPhase, but it writes to the FinnishedDate and
						' FinnishedUserID columns, which LoadInventory reads back as the
						' SecondPhase fields.
						SQLCommand.CommandText = " " & vbNewLine &
												 vbTab & "UPDATE		INVENTURA_Dynamic_Inventory " & vbNewLine &
												 vbTab & "SET			SecondPhaseFinished = 1, " & vbNewLine &
												 vbTab & "			FinnishedDate = GetDate(), " & vbNewLine &
												 vbTab & "			FinnishedUserID = " & Session.Info.User.ID & " " & vbNewLine &
												 vbTab & "WHERE		ID = " & ID & " "
						SQLCommand.ExecuteNonQuery()

						' Setting this in memory makes the convertor query methods on this
						' instance return unset queries from now on.
						SecondPhaseFinished = True
					End If

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
		End Sub
		'------------------------------------------------------------------------------------------------------------------------
		Public Function AreAllThePositionsMatched() As Boolean
			Using SQLCommand As New SQLCommand
				Try
					Return False

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return True
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Function AreAllOrdersFinished() As Boolean
			Using SQLCommand As New SQLCommand
				Try
					' Counts orders whose Status is not 4. Only a count of zero gives true; for
					' example, statuses 4, 4 and 2 give a count of 1 and return False. An
					' inventory with no orders returns True.
					If ID > 0 Then
						SQLCommand.CommandText = vbNewLine &
												 vbTab & "SELECT		COUNT(ID) NumberOfOrders " & vbNewLine &
												 vbTab & "FROM		INVENTURA_Dynamic_Order with (nolock) " & vbNewLine &
												 vbTab & "WHERE		InventoryID = " & ID & " " & vbNewLine &
												 vbTab & "		AND Status <> 4 " & vbNewLine &
												 vbTab & " "
						Return If(SQLCommand.ScalarInt32() > 0, False, True)
					End If

					' An unsaved inventory (ID 0 or less) and any error both report False.
					Return False

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return False
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Function NumberOfOrders(ByVal InventoryID As Int32) As Int32
			' Returns 0 for an ID of 0 or less and -1 on error, so a caller can tell a failure
			' apart from an empty inventory.
			Using SQLCommand As New SQLCommand
				Try
					If InventoryID > 0 Then
						SQLCommand.CommandText = vbNewLine &
												 vbTab & "SELECT		COUNT(ID) NumberOfOrders " & vbNewLine &
												 vbTab & "FROM		INVENTURA_Dynamic_Order with (nolock) " & vbNewLine &
												 vbTab & "WHERE		InventoryID = " & InventoryID & " " & vbNewLine &
												 vbTab & " "
						Return SQLCommand.ScalarInt32()
					End If

					Return 0

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return -1
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Sub DeleteInventory(ByVal InventoryID As Int32)
			Using SQLCommand As New SQLCommand
				Try
					' Deletion needs a count of exactly 0. The -1 that NumberOfOrders returns on
					' error therefore also blocks it.
					If InventoryID > 0 AndAlso NumberOfOrders(InventoryID) = 0 Then
						' Only the INVENTURA_Dynamic_Inventory row is deleted by this statement;
						' convertor items and matches are not touched here.
						SQLCommand.CommandText = " " & vbNewLine &
												 vbTab & "DELETE FROM	INVENTURA_Dynamic_Inventory " & vbNewLine &
												 vbTab & "WHERE		ID = " & InventoryID & " "
						SQLCommand.ExecuteNonQuery()
					End If

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
		End Sub
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Function GetPositionIDs(ByVal InventoryID As Int32) As List(Of Int32)
			Using SQLCommand As New SQLCommand
				Try
					If InventoryID > 0 Then
						Dim PositionIDs As New List(Of Int32)

						' There is one entry per order row with no ORDER BY, so a position used by
						' two orders appears twice and the order is whatever the server returns.
						SQLCommand.CommandText = vbNewLine &
												 vbTab & "SELECT		PositionID " & vbNewLine &
												 vbTab & "FROM		INVENTURA_Dynamic_Order with (nolock) " & vbNewLine &
												 vbTab & "WHERE		InventoryID = " & InventoryID & " " & vbNewLine &
												 vbTab & " "

						While SQLCommand.Read()
							PositionIDs.Add(SQLCommand.Reader("PositionID").ToString.ToInt32(-1))
						End While

						Return PositionIDs
					End If

					Return New List(Of Int32)

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return New List(Of Int32)
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Function GetOrderIDs(ByVal InventoryID As Int32) As List(Of Int32)
			Using SQLCommand As New SQLCommand
				Try
					If InventoryID > 0 Then
						Dim OrderIDs As New List(Of Int32)

						' Reuses the shared SQL builder, so this list and any query built from
						' GetSQLSelectInventoryOrderIDsAll select the same orders.
						SQLCommand.CommandText = GetSQLSelectInventoryOrderIDsAll(InventoryID)

						While SQLCommand.Read()
							OrderIDs.Add(SQLCommand.Reader("ID").ToString.ToInt32(-1))
						End While

						Return OrderIDs
					End If

					Return New List(Of Int32)

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return New List(Of Int32)
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Function GetSQLSelectInventoryOrderIDsAll(ByVal InventoryID As Int32) As String
			' Returns SQL text for embedding in other queries. No ID > 0 check is made here, so
			' the caller must supply a valid ID.
			Return "SELECT ID FROM INVENTURA_Dynamic_Order with (nolock) WHERE InventoryID = " & InventoryID & " "
		End Function

		''' <summary>
		''' Uses the same Status value 4 that AreAllOrdersFinished counts as finished.
		''' </summary>
		Public Shared Function GetSQLSelectPositionIDsBeforePhaseOne(ByVal InventoryID As Int32) As String
			Return "SELECT PositionID FROM INVENTURA_Dynamic_Order with (nolock) WHERE InventoryID = " & InventoryID & " AND Status = " & 4 & " "
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Private WithEvents SystemEvents As New FormPrivateEventsHandler(False)

		''' <summary>
		''' The handlers are removed before SystemEvents is disposed.
		''' </summary>
		Private Sub ThisDisposed(ByVal sender As Object, ByVal e As EventArgs)
			' RemoveHandler with AddressOf detaches the handlers that the Handles clauses
			' attached.
			RemoveHandler SystemEvents.GlobalEventHandled, AddressOf eh_eEventHandled
			RemoveHandler SystemEvents.GlobalStartHandling, AddressOf eh_eStartHandling
			SystemEvents.Dispose()
		End Sub

		''' <summary>
		''' Turns global order-change events into this instance's events; all other events are
		''' ignored.
		''' </summary>
		Private Sub eh_eEventHandled(ByVal IDEvent As Events, ByVal ReceiveType As EventReceiveType) Handles SystemEvents.GlobalEventHandled
			' Each global event is re-raised as the matching instance event, so a screen holding
			' this inventory listens only to this object.
			Select Case IDEvent
				Case Events.INVENTORY_InventoryOrderChanged
					RaiseEvent PositionOrderChanged()

				Case Events.INVENTORY_LocationOrderChanged
					RaiseEvent LocationOrderChanged()
			End Select
		End Sub

		Public WriteOnly Property SetSystemEventsEnabled As Boolean
			Set(ByVal value As Boolean)
			End Set
		End Property

		Private Sub eh_eStartHandling() Handles SystemEvents.GlobalStartHandling
		End Sub
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Function GetUnfinishedPhaseTwoInfo(ByVal Inventory As DynamicInventory) As UnfinishedPhaseTwoInfo
			' Runs the same SQL that builds the physical corrections protocol, so the list names
			' the products that protocol would show as surplus with no price. Unlike most methods
			' here, errors are rethrown instead of logged.
			Using SQLCommand As New SQLCommand
				Try
					Dim Info As New UnfinishedPhaseTwoInfo
					Dim SQLString As String = PhysicalProtocol.GetPhysicalProtocolGeneratingSQLString(Inventory)

					' The protocol query can take a long time, so the timeout is 1800 seconds (30
					' minutes).
					SQLCommand.CommandTimeout = 1800
					SQLCommand.CommandText = SQLString

					While SQLCommand.Read()
						' Only surpluses (difference > 0) are checked; shortages with no price are
						' not listed.
						If SQLCommand.Reader("QuantityDifference").ToString.ToDouble > 0 AndAlso SQLCommand.Reader("UnitPrice").ToString.ToDouble <= 0 Then
							' Each entry has the form "brand code - name"; for example, brand B,
							' code 100 and name Screw give "B 100 - Screw". The SortedSet drops
							' repeats.
							Info.ItemsWithoutPrice.Add(SQLCommand.Reader("ProductGroupBrandName").ToString.Trim & " " & SQLCommand.Reader("ProductGroupCode").ToString.Trim & " - " & SQLCommand.Reader("ProductGroupName").ToString.Trim)
						End If
					End While

					Return Info

				Catch ex As Exception
					Throw ex
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Sub Convertor_ReloadItems()
			' The instance overload passes itself to the Shared version.
			Convertor_ReloadItems(Me)
		End Sub

		''' <summary>
		''' Only LocationSystemFromID 2 does anything; 0, 1, 3 and other values leave the items
		''' untouched. For 2, all items of the inventory are deleted and rebuilt from the
		''' warehouse's free-text positions in one batch. Rebuilt items get new IDs, and match rows
		''' that point at the old item IDs are not removed here.
		''' </summary>
		Public Shared Sub Convertor_ReloadItems(ByVal Inventory As DynamicInventory)
			Try
				Using SQLCommand As New SQLCommand
					' Branches on the source location system. Only value 2 has SQL, so calls for
					' other systems return without touching the database.
					Select Case Inventory.LocationSystemFromID
						Case 2
							' One item per distinct trimmed position text, with the number of
							' source rows as NumberOfCatalogItems and PositionID -1. Blank or
							' whitespace-only positions are skipped. For example, "A1", " A1 " and
							' "B2" give two items, A1 with 2 and B2 with 1.
							SQLCommand.CommandText = vbNewLine &
													 vbTab & "DELETE FROM INVENTURA_Dynamic_Convertor_Items WHERE InventoryID = " & Inventory.ID & " " & vbNewLine &
													 vbTab & " " & vbNewLine &
													 vbTab & "INSERT INTO	INVENTURA_Dynamic_Convertor_Items " & vbNewLine &
													 vbTab & "			(InventoryID, PositionID, PositionText, NumberOfCatalogItems) " & vbNewLine &
													 vbTab & "SELECT		" & Inventory.ID & ",  " & vbNewLine &
													 vbTab & "			-1, " & vbNewLine &
													 vbTab & "			LTrim(RTrim(SKLAD_Karty_Skupiny_PoziceZ.Pozice)), " & vbNewLine &
													 vbTab & "			count(*) " & vbNewLine &
													 vbTab & "FROM		SKLAD_Karty_Skupiny_PoziceZ		with (nolock) " & vbNewLine &
													 vbTab & "WHERE		SKLAD_Karty_Skupiny_PoziceZ.ID_Sklad = " & Inventory.WarehouseID & " " & vbNewLine &
													 vbTab & "		AND Len(LTrim(RTrim(SKLAD_Karty_Skupiny_PoziceZ.Pozice))) > 0 " & vbNewLine &
													 vbTab & "GROUP BY	LTrim(RTrim(SKLAD_Karty_Skupiny_PoziceZ.Pozice)) " & vbNewLine &
													 vbTab & " "
							' The timeout is 300 seconds for the delete and rebuild of a whole
							' warehouse.
							SQLCommand.CommandTimeout = 300
							' The DELETE and INSERT are sent as one batch on one command, and the
							' single timeout covers both statements.
							SQLCommand.ExecuteNonQuery()

						Case 0

						Case 1

						Case 3

					End Select
				End Using

			Catch ex As Exception
				Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
			End Try
		End Sub
		'------------------------------------------------------------------------------------------------------------------------
		Public Function Convertor_GetSQLSelectItems(ByVal OnlyNotMatched As Boolean) As SQLQuery
			' Items are chosen by the source system, LocationSystemFromID, while the position
			' queries below go by the target system, LocationSystemID.
			Try
				If SecondPhaseFinished Then
					Return New SQLQuery
				End If

				If InventoryType <> InventoryType.FastInventory Then
					Return New SQLQuery
				End If

				' Checks that LocationSystemFromID is a named WhsLocationSystem value before the
				' CType below, so an unknown number returns an unset query instead of falling
				' through the Select.
				If Not [Enum].IsDefined(Config.Global.Products.General.WhsLocationSystem.Dynamic.GetType, LocationSystemFromID) Then
					Return New SQLQuery
				End If

				Dim Query As New SQLQuery

				' Only Simple builds SQL. For Extended and Dynamic, the query is returned without
				' SelectionPart or OrderByPart being set.
				Select Case CType(LocationSystemFromID, Config.Global.Products.General.WhsLocationSystem)
					Case Config.Global.Products.General.WhsLocationSystem.Simple
						' An item counts as matched when it has at least one match row, including
						' a row with PositionID -1.
						Dim NotMatchedCondition As String = " " & vbNewLine &
															vbTab & "ID Not IN	(	SELECT		Matches.ItemID " & vbNewLine &
															vbTab & "				FROM		INVENTURA_Dynamic_Convertor_Items		Items		with (nolock) " & vbNewLine &
															vbTab & "				LEFT JOIN	INVENTURA_Dynamic_Convertor_Matches		Matches		with (nolock)	ON	Matches.ItemID = Items.ID " & vbNewLine &
															vbTab & "				WHERE		Items.InventoryID = " & ID & " " & vbNewLine &
															vbTab & "						AND Matches.ID is not null ) "

						' With OnlyNotMatched false, the filter slot is just blanks, so every item
						' of the inventory is listed.
						Query.SelectionPart = vbNewLine &
											  vbTab & "SELECT		ID, " & vbNewLine &
											  vbTab & "			PositionID, " & vbNewLine &
											  vbTab & "			PositionText, " & vbNewLine &
											  vbTab & "			NumberOfCatalogItems " & vbNewLine &
											  vbTab & "FROM		INVENTURA_Dynamic_Convertor_Items		with (nolock)	 " & vbNewLine &
											  vbTab & "WHERE		InventoryID = " & ID & " " & vbNewLine &
											  vbTab & "		" & If(OnlyNotMatched, "And " & NotMatchedCondition, " ") & " " & vbNewLine &
											  vbTab & " "
						Query.OrderByPart = "PositionText"

					Case Config.Global.Products.General.WhsLocationSystem.Extended

					Case Config.Global.Products.General.WhsLocationSystem.Dynamic

				End Select

				Return Query

			Catch ex As Exception
				Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				Return New SQLQuery
			End Try
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Function Convertor_GetSQLSelectPositionsNotUsed() As SQLQuery
			' Lists the warehouse's positions that are not yet the target of any match row of this
			' inventory. Extended and Dynamic build the same SQL, while Simple and any other value
			' return an unset query.
			Try
				If SecondPhaseFinished Then
					Return New SQLQuery
				End If

				If InventoryType <> InventoryType.FastInventory Then
					Return New SQLQuery
				End If

				If Not [Enum].IsDefined(Config.Global.Products.General.WhsLocationSystem.Dynamic.GetType, LocationSystemID) Then
					Return New SQLQuery
				End If

				Dim Query As New SQLQuery

				Select Case CType(LocationSystemID, Config.Global.Products.General.WhsLocationSystem)
					Case Config.Global.Products.General.WhsLocationSystem.Extended
						' PositionText comes from the view through a LEFT JOIN, so it is NULL for
						' a position that has no row in the view.
						Query.SelectionPart = vbNewLine &
											  vbTab & "SELECT		SKLAD_CIS_Pozice.ID, " & vbNewLine &
											  vbTab & "			v_LOCATIONS_PositionsWithPattern.Position	PositionText " & vbNewLine &
											  vbTab & "FROM		SKLAD_CIS_Pozice					with (nolock)	 " & vbNewLine &
											  vbTab & "LEFT JOIN	v_LOCATIONS_PositionsWithPattern	with (nolock)	ON	v_LOCATIONS_PositionsWithPattern.ID = SKLAD_CIS_Pozice.ID " & vbNewLine &
											  vbTab & "WHERE		SKLAD_CIS_Pozice.ID_Sklad = " & WarehouseID & " " & vbNewLine &
											  vbTab & "		And	SKLAD_CIS_Pozice.ID Not IN (	SELECT		Matches.PositionID " & vbNewLine &
											  vbTab & "											FROM		INVENTURA_Dynamic_Convertor_Items		Items		with (nolock) " & vbNewLine &
											  vbTab & "											LEFT JOIN	INVENTURA_Dynamic_Convertor_Matches		Matches		with (nolock)	ON	Matches.ItemID = Items.ID " & vbNewLine &
											  vbTab & "											WHERE		Items.InventoryID = " & ID & " " & vbNewLine &
											  vbTab & "													AND Matches.ID is not null) " & vbNewLine &
											  vbTab & " "
						Query.OrderByPart = "PositionText"

					Case Config.Global.Products.General.WhsLocationSystem.Dynamic
						Query.SelectionPart = vbNewLine &
											  vbTab & "SELECT		SKLAD_CIS_Pozice.ID, " & vbNewLine &
											  vbTab & "			v_LOCATIONS_PositionsWithPattern.Position	PositionText " & vbNewLine &
											  vbTab & "FROM		SKLAD_CIS_Pozice					with (nolock)	 " & vbNewLine &
											  vbTab & "LEFT JOIN	v_LOCATIONS_PositionsWithPattern	with (nolock)	ON	v_LOCATIONS_PositionsWithPattern.ID = SKLAD_CIS_Pozice.ID " & vbNewLine &
											  vbTab & "WHERE		SKLAD_CIS_Pozice.ID_Sklad = " & WarehouseID & " " & vbNewLine &
											  vbTab & "		And	SKLAD_CIS_Pozice.ID Not IN (	SELECT		Matches.PositionID " & vbNewLine &
											  vbTab & "											FROM		INVENTURA_Dynamic_Convertor_Items		Items		with (nolock) " & vbNewLine &
											  vbTab & "											LEFT JOIN	INVENTURA_Dynamic_Convertor_Matches		Matches		with (nolock)	ON	Matches.ItemID = Items.ID " & vbNewLine &
											  vbTab & "											WHERE		Items.InventoryID = " & ID & " " & vbNewLine &
											  vbTab & "													AND Matches.ID is not null) " & vbNewLine &
											  vbTab & " "
						Query.OrderByPart = "PositionText"
				End Select

				Return Query

			Catch ex As Exception
				Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				Return New SQLQuery
			End Try
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Function Convertor_GetSQLSelectPositionsUsed() As SQLQuery
			' The same SQL as Convertor_GetSQLSelectPositionsNotUsed but with IN instead of NOT
			' IN, so the two queries split the warehouse's positions into used and unused.
			Try
				If SecondPhaseFinished Then
					Return New SQLQuery
				End If

				If InventoryType <> InventoryType.FastInventory Then
					Return New SQLQuery
				End If

				If Not [Enum].IsDefined(Config.Global.Products.General.WhsLocationSystem.Dynamic.GetType, LocationSystemID) Then
					Return New SQLQuery
				End If

				Dim Query As New SQLQuery

				Select Case CType(LocationSystemID, Config.Global.Products.General.WhsLocationSystem)
					Case Config.Global.Products.General.WhsLocationSystem.Extended
						Query.SelectionPart = vbNewLine &
											  vbTab & "SELECT		SKLAD_CIS_Pozice.ID, " & vbNewLine &
											  vbTab & "			v_LOCATIONS_PositionsWithPattern.Position	PositionText " & vbNewLine &
											  vbTab & "FROM		SKLAD_CIS_Pozice					with (nolock)	 " & vbNewLine &
											  vbTab & "LEFT JOIN	v_LOCATIONS_PositionsWithPattern	with (nolock)	ON	v_LOCATIONS_PositionsWithPattern.ID = SKLAD_CIS_Pozice.ID " & vbNewLine &
											  vbTab & "WHERE		SKLAD_CIS_Pozice.ID_Sklad = " & WarehouseID & " " & vbNewLine &
											  vbTab & "		And	SKLAD_CIS_Pozice.ID IN (	SELECT		Matches.PositionID " & vbNewLine &
											  vbTab & "										FROM		INVENTURA_Dynamic_Convertor_Items		Items		with (nolock) " & vbNewLine &
											  vbTab & "										LEFT JOIN	INVENTURA_Dynamic_Convertor_Matches		Matches		with (nolock)	ON	Matches.ItemID = Items.ID " & vbNewLine &
											  vbTab & "										WHERE		Items.InventoryID = " & ID & " " & vbNewLine &
											  vbTab & "												AND Matches.ID is not null) " & vbNewLine &
											  vbTab & " "
						Query.OrderByPart = "PositionText"

					Case Config.Global.Products.General.WhsLocationSystem.Dynamic
						Query.SelectionPart = vbNewLine &
											  vbTab & "SELECT		SKLAD_CIS_Pozice.ID, " & vbNewLine &
											  vbTab & "			v_LOCATIONS_PositionsWithPattern.Position	PositionText " & vbNewLine &
											  vbTab & "FROM		SKLAD_CIS_Pozice					with (nolock)	 " & vbNewLine &
											  vbTab & "LEFT JOIN	v_LOCATIONS_PositionsWithPattern	with (nolock)	ON	v_LOCATIONS_PositionsWithPattern.ID = SKLAD_CIS_Pozice.ID " & vbNewLine &
											  vbTab & "WHERE		SKLAD_CIS_Pozice.ID_Sklad = " & WarehouseID & " " & vbNewLine &
											  vbTab & "		And	SKLAD_CIS_Pozice.ID IN (	SELECT		Matches.PositionID " & vbNewLine &
											  vbTab & "										FROM		INVENTURA_Dynamic_Convertor_Items		Items		with (nolock) " & vbNewLine &
											  vbTab & "										LEFT JOIN	INVENTURA_Dynamic_Convertor_Matches		Matches		with (nolock)	ON	Matches.ItemID = Items.ID " & vbNewLine &
											  vbTab & "										WHERE		Items.InventoryID = " & ID & " " & vbNewLine &
											  vbTab & "												AND Matches.ID is not null) " & vbNewLine &
											  vbTab & " "
						Query.OrderByPart = "PositionText"
				End Select

				Return Query

			Catch ex As Exception
				Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				Return New SQLQuery
			End Try
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Function Convertor_GetSQLSelectMatches() As SQLQuery
			' The LocationSystemID check only decides whether SQL is returned; the SQL itself is
			' the same for every defined system.
			Try
				If SecondPhaseFinished Then
					Return New SQLQuery
				End If

				If InventoryType <> InventoryType.FastInventory Then
					Return New SQLQuery
				End If

				If Not [Enum].IsDefined(Config.Global.Products.General.WhsLocationSystem.Dynamic.GetType, LocationSystemID) Then
					Return New SQLQuery
				End If

				' Gives one row per match row, showing its source item as From and its target as
				' To. ToPositionText prefers the view's text and falls back to the stored
				' PositionText; for example, a -1 row with no view row shows the stored "". Rows
				' are sorted by FromPositionText.
				Return New SQLQuery With {.SelectionPart = vbNewLine &
														   vbTab & "SELECT		INVENTURA_Dynamic_Convertor_Matches.ID											ID, " & vbNewLine &
														   vbTab & "			INVENTURA_Dynamic_Convertor_Matches.InsertDate									InsertDate, " & vbNewLine &
														   vbTab & "			INVENTURA_Dynamic_Convertor_Matches.InsertType									InsertType, " & vbNewLine &
														   vbTab & "			INVENTURA_Dynamic_Convertor_Matches.InsertUserID								UserID, " & vbNewLine &
														   vbTab & "			v_UZIVATELE_Jmeno.Uzivatel														UserName, " & vbNewLine &
														   vbTab & "			isnull(PositionFrom.PositionID, -1)												FromPositionID, " & vbNewLine &
														   vbTab & "			isnull(PositionFrom.PositionText, '')											FromPositionText, " & vbNewLine &
														   vbTab & "			INVENTURA_Dynamic_Convertor_Matches.PositionID									ToPositionID, " & vbNewLine &
														   vbTab & "			isnull(PositionTo.Position, INVENTURA_Dynamic_Convertor_Matches.PositionText)	ToPositionText " & vbNewLine &
														   vbTab & "FROM		INVENTURA_Dynamic_Convertor_Matches						with (nolock)	 " & vbNewLine &
														   vbTab & "LEFT JOIN	INVENTURA_Dynamic_Convertor_Items		PositionFrom	with (nolock)	ON	PositionFrom.ID = INVENTURA_Dynamic_Convertor_Matches.ItemID " & vbNewLine &
														   vbTab & "LEFT JOIN	v_LOCATIONS_PositionsWithPattern		PositionTo		with (nolock)	ON	PositionTo.ID = INVENTURA_Dynamic_Convertor_Matches.PositionID " & vbNewLine &
														   vbTab & "LEFT JOIN	v_UZIVATELE_Jmeno										with (nolock)	ON	v_UZIVATELE_Jmeno.ID = INVENTURA_Dynamic_Convertor_Matches.InsertUserID " & vbNewLine &
														   vbTab & "WHERE		INVENTURA_Dynamic_Convertor_Matches.ItemID IN (SELECT ID FROM INVENTURA_Dynamic_Convertor_Items with (nolock) where InventoryID = " & ID & ") " & vbNewLine &
														   vbTab & " ",
										  .OrderByPart = "FromPositionText"}

			Catch ex As Exception
				Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				Return New SQLQuery
			End Try
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Function Convertor_LoadMatches(ByVal InventoryID As Int32, ByVal MatchRowIDs As List(Of Int32)) As List(Of ConvertorMatch)
			' Groups the requested match rows by ItemID into one ConvertorMatch per item, each
			' holding all of that item's requested rows.
			Using SQLCommand As New SQLCommand
				Try
					Dim Matches As New SortedList(Of Int32, ConvertorMatch)

					SQLCommand.CommandText = vbNewLine &
											 vbTab & "SELECT		Matches.ID					ID, " & vbNewLine &
											 vbTab & "			Items.InventoryID			InventoryID, " & vbNewLine &
											 vbTab & "			Matches.ItemID				ItemID, " & vbNewLine &
											 vbTab & "			Matches.InsertType			InsertType, " & vbNewLine &
											 vbTab & "			Matches.InsertUserID		InsertUserID, " & vbNewLine &
											 vbTab & "			Items.PositionID			ItemPositionID, " & vbNewLine &
											 vbTab & "			Items.PositionText			ItemPositionText, " & vbNewLine &
											 vbTab & "			Matches.PositionID			MatchPositionID, " & vbNewLine &
											 vbTab & "			Matches.PositionText		MatchPositionText " & vbNewLine &
											 vbTab & "FROM		INVENTURA_Dynamic_Convertor_Matches		Matches		with (nolock)	 " & vbNewLine &
											 vbTab & "LEFT JOIN	INVENTURA_Dynamic_Convertor_Items		Items		with (nolock)	ON	Items.ID = Matches.ItemID " & vbNewLine &
											 vbTab & "WHERE		Matches.ID IN (" & String.Join(",", MatchRowIDs) & ") " & vbNewLine &
											 vbTab & " "

					' Several rows can share an ItemID. The first one creates the match and its
					' item, and every row is then added to that match's Rows.
					While SQLCommand.Read()
						Dim ItemID As Int32 = SQLCommand.Reader("ItemID").ToString.ToInt32(-1)

						If Not Matches.ContainsKey(ItemID) Then
							' The InventoryID used for rollback comes from the item row.
							' InsertType is _NA, and since loaded matches have rows, IsMatchable
							' is false and StoreMatches does nothing for them.
							Dim Match As New ConvertorMatch(SQLCommand.Reader("InventoryID").ToString.ToInt32(-1), ConvertorItemInsertType._NA)
							Match.Item = New ConvertorItem(ItemID, SQLCommand.Reader("InventoryID").ToString.ToInt32(-1), SQLCommand.Reader("ItemPositionID").ToString.ToInt32(-1), SQLCommand.Reader("ItemPositionText").ToString)
							Matches.Add(ItemID, Match)
						End If

						' Rows is keyed by match row ID, so the same match ID appearing twice in
						' the result raises and the whole load returns an empty list.
						Matches(ItemID).Rows.Add(SQLCommand.Reader("ID").ToString.ToInt32(-1), New ConvertorMatchRow(SQLCommand.Reader("ID").ToString.ToInt32(-1), CType(SQLCommand.Reader("InsertType").ToString.ToInt32(), ConvertorItemInsertType), SQLCommand.Reader("InsertUserID").ToString.ToInt32(-1), SQLCommand.Reader("MatchPositionID").ToString.ToInt32(-1), SQLCommand.Reader("MatchPositionText").ToString))
					End While

					' Matches is keyed by ItemID, so the list comes out in ascending item ID
					' order; for example, items 9 and 4 are returned as 4 then 9.
					Return Matches.Values.ToList

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return New List(Of ConvertorMatch)
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Function Convertor_FindAnotherPartsOfMatches(ByVal Matches As List(Of ConvertorMatch)) As List(Of Int32)
			' Widens a set of matches to every match row ID of the same items, including rows that
			' were not loaded. The result is a list of match row IDs, which is the form
			' Convertor_LoadMatches and Convertor_DeleteMatches take.
			Using SQLCommand As New SQLCommand
				Try
					If Matches.Count = 0 Then
						Return New List(Of Int32)
					End If

					Dim ItemIDs As String = ""

					For i As Int32 = 0 To Matches.Count - 1
						' Builds a comma-separated list of item IDs; for example, items 4 and 9
						' give "4, 9". A match whose Item is Nothing raises, and the Catch returns
						' an empty list.
						ItemIDs &= If(ItemIDs.Length = 0, Matches(i).Item.ID.ToString, ", " & Matches(i).Item.ID.ToString)
					Next

					' Each source row joins to every row of its item. An item that already has two
					' rows therefore returns each of its two IDs twice.
					SQLCommand.CommandText = vbNewLine &
											 vbTab & "SELECT		AllItems.ID " & vbNewLine &
											 vbTab & "FROM		INVENTURA_Dynamic_Convertor_Matches		SourceItems		with (nolock)	 " & vbNewLine &
											 vbTab & "LEFT JOIN	INVENTURA_Dynamic_Convertor_Matches		AllItems		with (nolock)	ON	AllItems.ItemID = SourceItems.ItemID " & vbNewLine &
											 vbTab & "WHERE		SourceItems.ItemID IN (" & ItemIDs & ") " & vbNewLine &
											 vbTab & " "

					Return SQLCommand.ExecuteList()

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return New List(Of Int32)
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
		Public Shared Function Convertor_DeleteMatches(ByVal InventoryID As Int32, ByVal MatchRowIDs As List(Of Int32)) As Boolean
			Using SQLCommand As New SQLCommand
				Try
					' An empty list reports success without sending a query, which lets
					' StoreMatches clear an empty Rows.
					If MatchRowIDs.Count = 0 Then
						Return True
					End If

					' The IDs are concatenated into the IN list; for example, 12 and 15 give "ID
					' IN (12,15)".
					SQLCommand.CommandText = vbNewLine &
											 vbTab & "DELETE FROM	INVENTURA_Dynamic_Convertor_Matches " & vbNewLine &
											 vbTab & "WHERE		ID IN (" & String.Join(",", MatchRowIDs) & ") " & vbNewLine &
											 vbTab & " "
					SQLCommand.ExecuteNonQuery()

					' True is returned only after the DELETE has run. StoreMatches clears its
					' in-memory Rows only on this result.
					Return True

				Catch ex As Exception
					Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return False
				End Try
			End Using
		End Function
		'------------------------------------------------------------------------------------------------------------------------
    End Class
End Namespace
