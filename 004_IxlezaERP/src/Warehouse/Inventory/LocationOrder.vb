' Re-opens inventory counting for the dynamic locations of a product group.
' GetCheckedQuantitiesOnLocations reads the group's locations in the inventory's warehouse, each
' with its order and its summed counted quantity, and creates a Checked position order where none
' exists. The ReCheck methods then open a new location order for each location through
' CreateLocationOrder. ReCheckProductGroup either targets only locations whose order is not
' checked, or, like ReCheckLocation, first books the negated counted quantity and then opens
' orders for every returned location. ReCheckProductGroup, ReCheckLocation and CreateLocationOrder
' log and swallow their exceptions, so callers get no failure signal.
Imports Ixleza.ERP.Database
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Warehouse.Inventory

Public Class LocationOrder

    ''' <summary>
    ''' Groups are processed one by one in list order. A failure in one group is logged inside
    ''' ReCheckProductGroup, so later groups still run.
    ''' </summary>
    Public Shared Sub ReCheckProductGroups(Inventory As DynamicInventory, ProductGroupIDs As List(Of Integer), AssignedUserID As Integer, OnlyNotCheckedLocations As Boolean)

        For Each ProductGroupID As Integer In ProductGroupIDs
            ReCheckProductGroup(Inventory, ProductGroupID, AssignedUserID, OnlyNotCheckedLocations)
        Next

    End Sub

    Public Shared Sub ReCheckProductGroup(Inventory As DynamicInventory, ProductGroupID As Integer, AssignedUserID As Integer, OnlyNotCheckedLocations As Boolean)

        Try

            ' PositionID -1 fails the query's PositionID > 0 test, so every position of the group
            ' is read.
            Dim Data As SortedList(Of Integer, LocationOrderCreateInfo) = GetCheckedQuantitiesOnLocations(Inventory, ProductGroupID, -1)

            For Each item As LocationOrderCreateInfo In Data.Values
                If OnlyNotCheckedLocations Then
                    ' Locations whose order was only just created while reading are re-opened here
                    ' too. No quantity is offset in this branch.
                    If Not item.IsChecked Then
                        CreateLocationOrder(item.InventoryOrderID, item.LocationID, AssignedUserID, True)
                    End If
                Else
                    ' Negating the summed quantity offsets what was counted: a location whose
                    ' items sum to 7 gets an item of -7 on its order's position. Zero sums are
                    ' skipped, so no empty item is written.
                    If Not item.Quantity = 0 Then PositionOrderItem.InsertPositionOrderItem(item.InventoryOrderID, Inventory.WarehouseID, item.PositionID, ProductGroupID, -1 * item.Quantity)
                    ' Passing True closes any open location order for this order and location
                    ' before the new one is opened.
                    CreateLocationOrder(item.InventoryOrderID, item.LocationID, AssignedUserID, True)
                End If
            Next

        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Does the same as the full branch of ReCheckProductGroup but limited to one position. A
    ''' PositionID of 0 or less drops the filter and covers the whole group.
    ''' </summary>
    Public Shared Sub ReCheckLocation(Inventory As DynamicInventory, ProductGroupID As Integer, PositionID As Integer, AssignedUserID As Integer)

        Try

            Dim Data As SortedList(Of Integer, LocationOrderCreateInfo) = GetCheckedQuantitiesOnLocations(Inventory, ProductGroupID, PositionID)

            For Each item As LocationOrderCreateInfo In Data.Values
                If Not item.Quantity = 0 Then PositionOrderItem.InsertPositionOrderItem(item.InventoryOrderID, Inventory.WarehouseID, item.PositionID, ProductGroupID, -1 * item.Quantity)
                CreateLocationOrder(item.InventoryOrderID, item.LocationID, AssignedUserID, True)
            Next

        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Returns the group's locations keyed and sorted by location ID, or an empty list on any
    ''' error.
    ''' </summary>
    Private Shared Function GetCheckedQuantitiesOnLocations(Inventory As DynamicInventory, ProductGroupID As Integer, PositionID As Integer) As SortedList(Of Integer, LocationOrderCreateInfo)
        Using Command As New SQLCommand

            Try
                Dim Data As New SortedList(Of Integer, LocationOrderCreateInfo)
                Dim CreatedOrders As New Dictionary(Of Integer, Integer)

                ' A location is included when it is not deleted, or when it is deleted and its
                ' DateUpdated lies within the configured tolerance days of now, in either
                ' direction. Quantity sums the items of all orders of this inventory for each
                ' location. The ORDER BY puts rows on the temporary position that have no positive
                ' quantity last.
                Command.CommandText = " 
	SELECT 		isnull(INVENTURA_Dynamic_Order.ID, -1)														InventoryOrderID, 
				SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice													PositionID, 
				SKLAD_Karty_Umisteni_Dynamicke.ID															LocationID, 
				CASE WHEN INVENTURA_Dynamic_Order.Status = " & 4 & " THEN 1 ELSE 0 END	IsChecked, 
				isnull(INVENTURA_Dynamic_Order_ItemGrouped.Quantity, 0)											Quantity 
	FROM		SKLAD_Karty_Umisteni_Dynamicke		with (nolock) 
	LEFT JOIN	INVENTURA_Dynamic_Order				with (nolock)	ON	INVENTURA_Dynamic_Order.InventoryID = " & Inventory.ID & " 
																	AND	INVENTURA_Dynamic_Order.PositionID = SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice 
	LEFT JOIN	(	SELECT		INVENTURA_Dynamic_Order_Item.LocationID				LocationID, 
								SUM(INVENTURA_Dynamic_Order_Item.Quantity)			Quantity	
					FROM		INVENTURA_Dynamic_Order_Item		with (nolock) 
					WHERE		INVENTURA_Dynamic_Order_Item.OrderID IN ( SELECT ID FROM INVENTURA_Dynamic_Order with (nolock) WHERE InventoryID = " & Inventory.ID & ") 
					GROUP BY	INVENTURA_Dynamic_Order_Item.LocationID  
				) INVENTURA_Dynamic_Order_ItemGrouped ON INVENTURA_Dynamic_Order_ItemGrouped.LocationID = SKLAD_Karty_Umisteni_Dynamicke.ID 
	WHERE		SKLAD_Karty_Umisteni_Dynamicke.ID_Sklad = " & Inventory.WarehouseID & " 
			" & If(PositionID > 0, "AND SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice = " & PositionID & " ", "") & " 
			AND SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina = " & ProductGroupID & " 
			AND (	(isnull(SKLAD_Karty_Umisteni_Dynamicke.IsDeleted, 0) = 0) 
				OR	(	isnull(SKLAD_Karty_Umisteni_Dynamicke.IsDeleted, 0) = 1 
					AND ABS(DATEDIFF(day, GETDATE(), isnull(SKLAD_Karty_Umisteni_Dynamicke.DateUpdated, GETDATE()))) < " & Config.Configuration(Of Config.[Global].Products.General).O().ArchivedLocationsToleranceInDays & "
					)
				)
	ORDER BY	CASE WHEN (SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice <> " & Inventory.TemporaryPositionID & " OR isnull(INVENTURA_Dynamic_Order_ItemGrouped.Quantity, 0) > 0) THEN 0 ELSE 1 END "

                While Command.Read

                    ' Reading stops once those trailing temporary-position rows begin, unless
                    ' nothing has been read yet. If such rows are all there is, only the first of
                    ' them is kept.
                    If Command.Reader("PositionID").ToString.ToInt32(-1) = Inventory.TemporaryPositionID And Command.Reader("Quantity").ToString.ToDouble <= 0 And (Data.Count > 0) Then Exit While

                    Dim Info As New LocationOrderCreateInfo
                    Info.PositionID = Command.Reader("PositionID").ToString.ToInt32(-1)
                    Info.LocationID = Command.Reader("LocationID").ToString.ToInt32(-1)
                    Info.IsChecked = Command.Reader("IsChecked").ToString.ToBoolean
                    Info.Quantity = Command.Reader("Quantity").ToString.ToDouble

                    ' The query maps a missing order to -1, so only a positive ID is an existing
                    ' order.
                    If Command.Reader("InventoryOrderID").ToString.ToInt32(-1) > 0 Then
                        Info.InventoryOrderID = Command.Reader("InventoryOrderID").ToString.ToInt32(-1)
                    Else
                        ' With no order yet for this position, one is created once per position and
                        ' set to Checked at once. IsChecked for this row still comes from the query,
                        ' where the order did not exist.
                        If CreatedOrders.ContainsKey(Info.PositionID) Then
                            Info.InventoryOrderID = CreatedOrders(Info.PositionID)
                        Else
                            Info.InventoryOrderID = PositionOrder.CreateOrder(Inventory.ID, Info.PositionID, Session.Info.User.ID)
                            PositionOrder.SetOrderStatus(New List(Of Integer)({Info.InventoryOrderID}) _
                                                         , OrderStatus.Checked _
                                                         , False _
                                                         )
                            CreatedOrders(Info.PositionID) = Info.InventoryOrderID
                        End If
                    End If

                    ' Keyed by location ID, so each location can appear once. Several locations on
                    ' the same position share one order.
                    Data.Add(Info.LocationID, Info)

                End While

                Return Data

            Catch ex As Exception
                ' Any failure ends here with an empty list, so callers do nothing. This includes
                ' Data.Add meeting a location ID twice. Position orders already created before the
                ' failure remain.
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return New SortedList(Of Integer, LocationOrderCreateInfo)
            End Try

        End Using
    End Function

    ''' <summary>
    ''' Opens a new location order with status 0 for one location under an inventory order. The
    ''' order is assigned to AssignedUserID and created by the session user.
    ''' </summary>
    Public Shared Sub CreateLocationOrder(InventoryOrderID As Integer, LocationID As Integer, AssignedUserID As Integer, EndPreviousOrdersOnLocation As Boolean)

        Using Command As New SQLCommand

            Try
                ' The row is added first, then filled by the UPDATE below using the ID returned
                ' here.
                Dim NewLocationOrderID As Integer = Table.AddRow("INVENTURA_Dynamic_LocationOrder")

                If EndPreviousOrdersOnLocation Then
                    ' Closes open (status 0) orders for the same order and location and sets their
                    ' status to 2. A start date or terminal already set is kept; otherwise it is
                    ' filled with now and this machine's name, with quotes doubled for the SQL
                    ' literal. This statement runs before the new row gets its OrderID, LocationID
                    ' and status 0 in the same batch.
                    Command.CommandText = " 
	UPDATE		INVENTURA_Dynamic_LocationOrder 
	SET			StartedDate = isnull(StartedDate, GETDATE()), 
				StartedTerminalSN = CASE WHEN isnull(StartedTerminalSN, '') <> '' THEN StartedTerminalSN ELSE '" & Replace(Session.Info.Machine.MachineName, "'", "''") & "' END, 
				FinishedDate = isnull(FinishedDate, GETDATE()), 
				Status = " & 2 & " 
	WHERE		OrderID = " & InventoryOrderID & " 
			AND	LocationID = " & LocationID & " 
			AND	Status = " & 0 & " "
                End If

                ' &= appends to the closing statement when one is present, so both statements run
                ' in one ExecuteNonQuery call.
                Command.CommandText &= " 
	UPDATE		INVENTURA_Dynamic_LocationOrder 
	SET			OrderID = " & InventoryOrderID & ", 
				LocationID = " & LocationID & ", 
				CreatedDate = GETDATE(), 
				CreatedUserID = " & Session.Info.User.ID & ", 
				AssignedUserID = " & AssignedUserID & ", 
				Status = " & 0 & " 
	WHERE		ID = " & NewLocationOrderID & " "

                Command.ExecuteNonQuery(5)

            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try

        End Using

    End Sub

End Class

''' <summary>
''' Carries one query row from GetCheckedQuantitiesOnLocations. An ID of -1 means the value was not
''' set.
''' </summary>
Public Class LocationOrderCreateInfo
    Property InventoryOrderID As Integer = -1
    Property PositionID As Integer = -1
    Property LocationID As Integer = -1
    Property Quantity As Double = 0
    Property IsChecked As Boolean = False
End Class

End Namespace
