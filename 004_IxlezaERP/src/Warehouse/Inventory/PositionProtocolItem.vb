' Builds, loads, applies and stores protocol rows that compare the stock recorded on dynamic
' locations with the quantity counted on the inventory's orders. CountPositionProtocolItems merges
' two result sets, counted order items and current location stock, into one entry per LocationID.
' In that merge QuantityDifference is counted minus stored. LoadPositionProtocolItems reads rows
' already saved in INVENTURA_Dynamic_Protocol_Item, and ApplyPositionProtocolItem posts one row's
' difference to its location and records it as applied. InsertItem and DeleteItems write and
' remove saved rows, and InsertItem calls DeleteItems to remove a newly added row when its update
' fails.
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia

Namespace Warehouse.Inventory

    Public Class PositionProtocolItem

        ''' <summary>
        ''' Row ID in INVENTURA_Dynamic_Protocol_Item. It stays -1 for entries built by
        ''' CountPositionProtocolItems, because that method never sets it.
        ''' </summary>
        Public Property ID As Int32 = -1
        ''' <summary>
        ''' Key of the collection returned by CountPositionProtocolItems, which holds one entry per
        ''' location.
        ''' </summary>
        Public Property LocationID As Int32 = -1
        Public Property PositionID As Int32 = -1
        Public Property PositionText As String = ""
        Public Property ProductGroupID As Int32 = -1
        Public Property ProductGroupCode As String = ""
        Public Property ProductGroupBrandName As String = ""
        Public Property ProductGroupName As String = ""
        ''' <summary>
        ''' Defaults to 1, the same fallback the queries use through isnull when the product has no
        ''' MinOrderMJ.
        ''' </summary>
        Public Property MultipleOrderQuantity As Decimal = 1
        ''' <summary>
        ''' Stock recorded on the location before the count; when loaded from a saved protocol it
        ''' holds QuantityBefore.
        ''' </summary>
        Public Property QuantityInPosition As Decimal = 0
        ''' <summary>
        ''' Quantity counted on the inventory orders; when loaded from a saved protocol it holds
        ''' QuantityAfter.
        ''' </summary>
        Public Property QuantityChecked As Decimal = 0
        ''' <summary>
        ''' QuantityChecked minus QuantityInPosition, so a positive value means more was counted
        ''' than recorded. ApplyPositionProtocolItem posts exactly this value to the location.
        ''' </summary>
        Public Property QuantityDifference As Decimal = 0

        ''' <summary>
        ''' IDs of the order item rows summed into QuantityChecked. Only the first pass of
        ''' CountPositionProtocolItems fills this list, so it stays empty for loaded entries and for
        ''' entries that come only from stock.
        ''' </summary>
        Public Property ItemIDs As New List(Of Int32)

        ''' <summary>
        ''' Returns protocol entries for one inventory and warehouse, keyed and sorted by
        ''' LocationID, or an empty collection on any error. Example: two order items on location 12
        ''' with quantities 3 and 2, plus a stock row of 4 on the same location, give
        ''' QuantityChecked 5, QuantityInPosition 4 and QuantityDifference 1. A stock row of 6 on
        ''' location 15 with no counted items gives 0, 6 and -6.
        ''' </summary>
        Public Shared Function CountPositionProtocolItems(ByVal InventoryID As Int32, ByVal WarehouseID As Int32) As SortedList(Of Int32, PositionProtocolItem)
            Using sc_CountPositionProtocolItems As New Ixleza.ElvaLia.SQLClient.SQLCommand
                Try
                    ' Both queries below use this as a derived table that supplies the position
                    ' text for each position ID.
                    Dim PositionsSQL As String = Ixleza.ERP.Warehouse.Locations.Position.TablePositionsWithPattern()
                    ' The query starts from the inventory's orders and left-joins their items, so
                    ' an order with no items still returns a row. The positive-ID check in the
                    ' loop keeps only rows that have a product group and a location.
                    Dim sql_CountPositionProtocolItems As String = "
	SELECT		INVENTURA_Dynamic_Order_Item.ID										ItemID, 
				INVENTURA_Dynamic_Order_Item.LocationID								LocationID, 
				INVENTURA_Dynamic_Order.PositionID									PositionID, 
				Positions.Position													PositionText, 
				INVENTURA_Dynamic_Order_Item.ProductGroupID							ProductGroupID, 
				isnull(SKLAD_Produkty.Kod_Zbozi, '')								ProductGroupCode, 
				isnull(SKLAD_Produkty.TecDoc_BrandName, '')							ProductGroupBrandName, 
				isnull(SKLAD_CIS_Nazvy.Nazev, '')									ProductGroupName, 
				isnull(SKLAD_Produkty.MinOrderMJ, 1)								MultipleOrderQuantity, 
				INVENTURA_Dynamic_Order_Item.Quantity								Quantity 
	FROM		INVENTURA_Dynamic_Order			WITH (NOLOCK) 
	LEFT JOIN	INVENTURA_Dynamic_Order_Item	WITH (NOLOCK) ON INVENTURA_Dynamic_Order_Item.OrderID = INVENTURA_Dynamic_Order.ID 
	LEFT JOIN	SKLAD_Produkty					WITH (NOLOCK) ON SKLAD_Produkty.ID = INVENTURA_Dynamic_Order_Item.ProductGroupID AND SKLAD_Produkty.ID_Level = 1 
	LEFT JOIN	SKLAD_CIS_Nazvy					WITH (NOLOCK) ON SKLAD_CIS_Nazvy.ID = SKLAD_Produkty.ID_Nazev 
	LEFT JOIN	(" & PositionsSQL & ") Positions ON Positions.ID = INVENTURA_Dynamic_Order.PositionID 
	WHERE		INVENTURA_Dynamic_Order.ID IN (" & Ixleza.ERP.Warehouse.Inventory.DynamicInventory.GetSQLSelectInventoryOrderIDsAll(InventoryID) & ") 
	 
"
                    ' A 1800-second (30-minute) timeout applies to this query, and it is set again
                    ' before the second query runs on the same command.
                    sc_CountPositionProtocolItems.CommandTimeout = 1800
                    sc_CountPositionProtocolItems.CommandText = sql_CountPositionProtocolItems
                    Dim PositionProtocolItems As New SortedList(Of Int32, PositionProtocolItem)

                    'Load data for items on orders
                    Dim PositionProtocolItem As PositionProtocolItem
                    ' First pass: counted quantities. Each order item is added to QuantityChecked
                    ' of its location, so several items on the same location, from one order or
                    ' several, collapse into a single entry.
                    While sc_CountPositionProtocolItems.Read
                        Dim ItemID As Int32 = sc_CountPositionProtocolItems.Reader("ItemID").ToString.ToInt32(-1)
                        Dim ProductGroupID As Int32 = sc_CountPositionProtocolItems.Reader("ProductGroupID").ToString.ToInt32(-1)
                        Dim LocationID As Int32 = sc_CountPositionProtocolItems.Reader("LocationID").ToString.ToInt32(-1)
                        ' Items whose product group or location ID is not positive add nothing to
                        ' the protocol.
                        If ProductGroupID > 0 And LocationID > 0 Then
                            If Not PositionProtocolItems.ContainsKey(LocationID) Then
                                'New protocolItem 
                                PositionProtocolItem = New PositionProtocolItem
                                PositionProtocolItem.LocationID = LocationID
                                PositionProtocolItem.PositionID = sc_CountPositionProtocolItems.Reader("PositionID").ToString.ToInt32(-1)
                                PositionProtocolItem.PositionText = sc_CountPositionProtocolItems.Reader("PositionText").ToString.Trim
                                PositionProtocolItem.ProductGroupID = ProductGroupID
                                PositionProtocolItem.ProductGroupCode = sc_CountPositionProtocolItems.Reader("ProductGroupCode").ToString.Trim
                                PositionProtocolItem.ProductGroupBrandName = sc_CountPositionProtocolItems.Reader("ProductGroupBrandName").ToString.Trim
                                PositionProtocolItem.ProductGroupName = sc_CountPositionProtocolItems.Reader("ProductGroupName").ToString.Trim
                                PositionProtocolItem.MultipleOrderQuantity = sc_CountPositionProtocolItems.Reader("MultipleOrderQuantity").ToString().ToDouble()
                                PositionProtocolItem.QuantityInPosition = 0
                                ' The stored quantity is not known in this pass. The stock pass
                                ' below fills it in and recomputes the difference.
                                PositionProtocolItem.QuantityChecked = sc_CountPositionProtocolItems.Reader("Quantity").ToString.ToDouble()
                                PositionProtocolItem.QuantityDifference = PositionProtocolItem.QuantityChecked - PositionProtocolItem.QuantityInPosition
                                'Add ItemIDs
                                PositionProtocolItem.ItemIDs.Add(ItemID)
                                'Add to collection
                                PositionProtocolItems.Add(PositionProtocolItem.LocationID, PositionProtocolItem)
                            Else
                                'Already exists
                                PositionProtocolItems.Item(LocationID).QuantityChecked += sc_CountPositionProtocolItems.Reader("Quantity").ToString.ToDouble()
                                ' The difference is recomputed after every addition, so it equals
                                ' counted minus stored at every point.
                                PositionProtocolItems.Item(LocationID).QuantityDifference = PositionProtocolItems.Item(LocationID).QuantityChecked - PositionProtocolItems.Item(LocationID).QuantityInPosition
                                'Add ItemIDs
                                PositionProtocolItems.Item(LocationID).ItemIDs.Add(ItemID)
                            End If
                        End If
                    End While
                    ' Second pass: stock on the live location records. The same command is reused
                    ' with new text. It reads only rows on the positions selected by
                    ' GetSQLSelectPositionIDsBeforePhaseOne, in the given warehouse, that are not
                    ' deleted and have a non-zero quantity.
                    sc_CountPositionProtocolItems.CommandText = "
	SELECT		SKLAD_Karty_Umisteni_Dynamicke.ID									LocationID, 
				SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice							PositionID, 
				Positions.Position													PositionText, 
				SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina							ProductGroupID, 
				isnull(SKLAD_Produkty.Kod_Zbozi, '')								ProductGroupCode, 
				isnull(SKLAD_Produkty.TecDoc_BrandName, '')							ProductGroupBrandName, 
				isnull(SKLAD_CIS_Nazvy.Nazev, '')									ProductGroupName, 
				isnull(SKLAD_Produkty.MinOrderMJ, 1)								MultipleOrderQuantity, 
				SKLAD_Karty_Umisteni_Dynamicke.Qty									Quantity 
	FROM		SKLAD_Karty_Umisteni_Dynamicke		WITH (NOLOCK) 
	LEFT JOIN	SKLAD_Produkty						WITH (NOLOCK) ON SKLAD_Produkty.ID = SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina AND SKLAD_Produkty.ID_Level = 1 
	LEFT JOIN	SKLAD_CIS_Nazvy						WITH (NOLOCK) ON SKLAD_CIS_Nazvy.ID = SKLAD_Produkty.ID_Nazev 
	LEFT JOIN	(" & PositionsSQL & ") Positions ON Positions.ID = SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice 
	WHERE		SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice IN (" & Ixleza.ERP.Warehouse.Inventory.DynamicInventory.GetSQLSelectPositionIDsBeforePhaseOne(InventoryID) & ") 
			AND SKLAD_Karty_Umisteni_Dynamicke.ID_Sklad = " & WarehouseID & " 
			AND SKLAD_Karty_Umisteni_Dynamicke.IsDeleted = 0 
			AND SKLAD_Karty_Umisteni_Dynamicke.Qty <> 0 
"
                    sc_CountPositionProtocolItems.CommandTimeout = 1800
                    'Load data for real locations(stock card) in positions
                    While sc_CountPositionProtocolItems.Read
                        Dim ProductGroupID As Int32 = sc_CountPositionProtocolItems.Reader("ProductGroupID").ToString.ToInt32(-1)
                        Dim LocationID As Int32 = sc_CountPositionProtocolItems.Reader("LocationID").ToString.ToInt32(-1)
                        If ProductGroupID > 0 And LocationID > 0 Then
                            ' A location with stock but no counted items becomes a new entry with
                            ' QuantityChecked 0, so its whole stock shows as a negative
                            ' difference.
                            If Not PositionProtocolItems.ContainsKey(LocationID) Then
                                'New protocolItem 
                                PositionProtocolItem = New PositionProtocolItem
                                PositionProtocolItem.LocationID = LocationID
                                PositionProtocolItem.PositionID = sc_CountPositionProtocolItems.Reader("PositionID").ToString.ToInt32(-1)
                                PositionProtocolItem.PositionText = sc_CountPositionProtocolItems.Reader("PositionText").ToString.Trim
                                PositionProtocolItem.ProductGroupID = ProductGroupID
                                PositionProtocolItem.ProductGroupCode = sc_CountPositionProtocolItems.Reader("ProductGroupCode").ToString.Trim
                                PositionProtocolItem.ProductGroupBrandName = sc_CountPositionProtocolItems.Reader("ProductGroupBrandName").ToString.Trim
                                PositionProtocolItem.ProductGroupName = sc_CountPositionProtocolItems.Reader("ProductGroupName").ToString.Trim
                                PositionProtocolItem.MultipleOrderQuantity = sc_CountPositionProtocolItems.Reader("MultipleOrderQuantity").ToString().ToDouble()
                                PositionProtocolItem.QuantityInPosition = sc_CountPositionProtocolItems.Reader("Quantity").ToString.ToDouble()
                                PositionProtocolItem.QuantityChecked = 0
                                PositionProtocolItem.QuantityDifference = PositionProtocolItem.QuantityChecked - PositionProtocolItem.QuantityInPosition
                                'Add to collection
                                PositionProtocolItems.Add(PositionProtocolItem.LocationID, PositionProtocolItem)
                            Else
                                'Already exists
                                PositionProtocolItems.Item(LocationID).QuantityInPosition += sc_CountPositionProtocolItems.Reader("Quantity").ToString.ToDouble()
                                ' An entry that already exists keeps the product, position and
                                ' ItemIDs from the first pass. This pass only adds its stock and
                                ' refreshes the difference.
                                PositionProtocolItems.Item(LocationID).QuantityDifference = PositionProtocolItems.Item(LocationID).QuantityChecked - PositionProtocolItems.Item(LocationID).QuantityInPosition
                            End If
                        End If
                    End While

                    Return PositionProtocolItems
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    ' Any failure returns an empty collection, so the caller cannot tell an error
                    ' apart from an inventory with nothing to report.
                    Return New SortedList(Of Int32, PositionProtocolItem)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Reads the saved rows of one protocol; a ProtocolID of zero or below returns an empty
        ''' list without querying. The query does not read position fields, MultipleOrderQuantity or
        ''' item IDs, so those properties keep their defaults.
        ''' </summary>
        Public Shared Function LoadPositionProtocolItems(ByVal ProtocolID As Int32) As List(Of PositionProtocolItem)
            Using sc_LoadPositionProtocolItems As New Ixleza.ElvaLia.SQLClient.SQLCommand
                Try
                    If ProtocolID <= 0 Then Return New List(Of PositionProtocolItem)
                    Dim PositionProtocolItems As New List(Of PositionProtocolItem)
                    Dim PositionsSQL As String = Ixleza.ERP.Warehouse.Locations.Position.TablePositionsWithPattern()
                    sc_LoadPositionProtocolItems.CommandText = " 
	SELECT		INVENTURA_Dynamic_Protocol_Item.ID													ID, 
				INVENTURA_Dynamic_Protocol_Item.ProtocolID											ProtocolID, 
				INVENTURA_Dynamic_Protocol_Item.LocationID											LocationID, 
				INVENTURA_Dynamic_Protocol_Item.ProductGroupID										ProductGroupID, 
				SKLAD_Produkty.TecDoc_Kod															ProductGroupTecDocCode, 
				SKLAD_Produkty.TecDoc_BrandID														ProductGroupBrandID, 
				SKLAD_Produkty.Kod_Zbozi															ProductGroupCode, 
				SKLAD_Produkty.TecDoc_BrandName														ProductGroupBrandName, 
				SKLAD_CIS_Nazvy.Nazev																ProductGroupName, 
				INVENTURA_Dynamic_Protocol_Item.QuantityBefore										QuantityBefore, 
				INVENTURA_Dynamic_Protocol_Item.QuantityAfter										QuantityAfter, 
				INVENTURA_Dynamic_Protocol_Item.QuantityDifference									QuantityDifference 
	FROM		INVENTURA_Dynamic_Protocol_Item		with (nolock) 
	LEFT JOIN	SKLAD_Produkty						WITH (NOLOCK) ON SKLAD_Produkty.ID = INVENTURA_Dynamic_Protocol_Item.ProductGroupID AND SKLAD_Produkty.ID_Level = 1 
	LEFT JOIN	SKLAD_CIS_Nazvy						WITH (NOLOCK) ON SKLAD_CIS_Nazvy.ID = SKLAD_Produkty.ID_Nazev 
	WHERE		INVENTURA_Dynamic_Protocol_Item.ProtocolID = " & ProtocolID & " 
	 "
                    sc_LoadPositionProtocolItems.CommandTimeout = 1800
                    While sc_LoadPositionProtocolItems.Read
                        Dim PositionProtocolItem As New PositionProtocolItem
                        PositionProtocolItem.ID = sc_LoadPositionProtocolItems.Reader("ID").ToString.ToInt32(-1)
                        PositionProtocolItem.LocationID = sc_LoadPositionProtocolItems.Reader("LocationID").ToString.ToInt32(-1)
                        PositionProtocolItem.ProductGroupID = sc_LoadPositionProtocolItems.Reader("ProductGroupID").ToString.ToInt32(-1)
                        PositionProtocolItem.ProductGroupCode = sc_LoadPositionProtocolItems.Reader("ProductGroupCode").ToString.Trim
                        PositionProtocolItem.ProductGroupBrandName = sc_LoadPositionProtocolItems.Reader("ProductGroupBrandName").ToString.Trim
                        PositionProtocolItem.ProductGroupName = sc_LoadPositionProtocolItems.Reader("ProductGroupName").ToString.Trim
                        ' The saved QuantityBefore, QuantityAfter and QuantityDifference map to
                        ' the in-position, checked and difference properties. The difference is
                        ' taken as saved, not recomputed from the other two.
                        PositionProtocolItem.QuantityInPosition = sc_LoadPositionProtocolItems.Reader("QuantityBefore").ToString.ToDouble()
                        PositionProtocolItem.QuantityChecked = sc_LoadPositionProtocolItems.Reader("QuantityAfter").ToString.ToDouble()
                        PositionProtocolItem.QuantityDifference = sc_LoadPositionProtocolItems.Reader("QuantityDifference").ToString.ToDouble()
                        PositionProtocolItems.Add(PositionProtocolItem)
                    End While
                    Return PositionProtocolItems
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return New List(Of PositionProtocolItem)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Posts one protocol row to stock. A non-zero difference is added to the row's location as
        ''' a DynamicInventory movement and then recorded as applied through
        ''' PhysicalProtocolItem.SetQuantityApplied. A zero difference leaves both untouched.
        ''' Exceptions are logged and swallowed, and if the second call fails, the first one is not
        ''' undone here.
        ''' </summary>
        Public Shared Sub ApplyPositionProtocolItem(ByVal PositionProtocolItem As PositionProtocolItem)
            Try
                If PositionProtocolItem.QuantityDifference <> 0 Then
                    'Add Quantity on zero K for difference
                    Ixleza.ERP.Warehouse.Locations.DynamicLocation.AddQuantity(PositionProtocolItem.LocationID, PositionProtocolItem.QuantityDifference, Ixleza.ERP.Warehouse.Locations.DynamicLocationMovementType.DynamicInventory, -1, -1, -1, -1, -1)
                    'Quantity applied -> applied = Quantity difference
                    PhysicalProtocolItem.SetQuantityApplied(PositionProtocolItem.ID, PositionProtocolItem.QuantityDifference)
                End If
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub


        ''' <summary>
        ''' Saves a protocol row with QuantityBefore fixed at 0 and both QuantityAfter and
        ''' QuantityDifference equal to Quantity. Unlike the other methods here, it rethrows after
        ''' logging, so callers see the failure.
        ''' </summary>
        Public Shared Sub InsertItem(ByVal ProtocolID As Int32, ByVal ProductGroupID As Int32, ByVal Quantity As Int32, ByVal LocationID As Int32)
            ' Stays -1 until AddRow returns, so the catch deletes a row only when a positive ID
            ' was actually obtained.
            Dim RowID As Integer = -1
            Using sc_InsertPositionProtocolID As New Ixleza.ElvaLia.SQLClient.SQLCommand
                Try
                    RowID = CInt(ERP.Database.Table.AddRow("INVENTURA_Dynamic_Protocol_Item"))
                    ' AddRow runs before the text is built, so the new row exists before the update
                    ' executes, and the statement targets its ID.
                    sc_InsertPositionProtocolID.CommandText = "
	UPDATE		INVENTURA_Dynamic_Protocol_Item 
	SET			ProtocolID = @ProtocolID, 
				ProductGroupID = @ProductGroupID, 
				QuantityBefore = 0, 
				QuantityAfter = @Quantity, 
				QuantityDifference = @Quantity, 
				LocationID = @LocationID 
	WHERE		ID = " & RowID
                    sc_InsertPositionProtocolID.AddParameter("@ProtocolID", SqlDbType.Int, ProtocolID)
                    sc_InsertPositionProtocolID.AddParameter("@ProductGroupID", SqlDbType.Int, ProductGroupID)
                    ' This single parameter fills both QuantityAfter and QuantityDifference and is
                    ' sent as a Decimal.
                    sc_InsertPositionProtocolID.AddParameter("@Quantity", SqlDbType.Decimal, Quantity)
                    sc_InsertPositionProtocolID.AddParameter("@LocationID", SqlDbType.Int, LocationID)
                    sc_InsertPositionProtocolID.ExecuteNonQuery()
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    ' Removes the newly added row before rethrowing, so a failed insert leaves no
                    ' empty protocol row.
                    If RowID > 0 Then
                        DeleteItems(New List(Of Int32) From {RowID})
                    End If
                    Throw
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Deletes protocol rows by ID in one statement, and an empty list does nothing. The IDs
        ''' are joined into the IN clause, so {4, 9} becomes ID IN (4,9). A null list fails inside
        ''' the Try and is only logged; no exception reaches the caller.
        ''' </summary>
        Public Shared Sub DeleteItems(ByVal ItemIDs As List(Of Int32))
            Using sc_DeletePositionProtocolID As New Ixleza.ElvaLia.SQLClient.SQLCommand
                Try
                    If ItemIDs.Count > 0 Then
                        sc_DeletePositionProtocolID.CommandText = " 
	DELETE FROM	INVENTURA_Dynamic_Protocol_Item 
	WHERE		ID IN (" & String.Join(",", ItemIDs) & ") "
                        sc_DeletePositionProtocolID.CommandTimeout = 1800
                        sc_DeletePositionProtocolID.ExecuteNonQuery()
                    End If
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Using
        End Sub

    End Class

End Namespace
