' Builds and runs the SQL behind a dynamic inventory's physical correction protocol.
' GetPhysicalProtocolGeneratingGridBands does the main work. It composes one query of product
' groups with stock, counted quantities, unit prices and suppliers, and a child query of location
' orders, both limited to the same group IDs, and wraps each in an IxlezaGridBand.
' GetPhysicalProtocolGeneratingSQLString takes the group query, and CountPhysicalProtocolItems
' runs it to make a PhysicalProtocolItem for each group whose count differs from stock.
' LoadPhysicalProtocolItems and GetOrderIDsForProtocolID read data already saved under a protocol
' ID. Exceptions are logged rather than raised, except in GetPhysicalProtocolGeneratingSQLString,
' which has no handler.
Imports System.Data.Common
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports System.Text.Encoding
Imports Ixleza.ERP.Database.IxlezaGrid
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Warehouse.Locations
Imports DynamicInventoryOrderStatus = Ixleza.ERP.Warehouse.Inventory.OrderStatus

Namespace Warehouse.Inventory
''' <summary>
''' Has only Shared members and keeps no state between calls; every query is rebuilt from the
''' inventory or protocol ID passed in.
''' </summary>
Public Class PhysicalProtocol

    ''' <summary>
    ''' Returns the IDs of inventory orders linked to a correction protocol through
    ''' PhysicalCorrectionsProtocolID. A ProtocolID of zero or less returns an empty list without
    ''' running any query. On any exception the error is logged and an empty list is returned, so
    ''' callers cannot tell a failure from a protocol that has no orders.
    ''' </summary>
    Public Shared Function GetOrderIDsForProtocolID(ProtocolID As Integer) As List(Of Integer)

        ' The Try sits inside Using, so the command is disposed even when the Catch block returns.
        Using Cmd As New SQLCommand

            Try

                Dim Result As New List(Of Integer)

                If ProtocolID > 0 Then

                    Cmd.CommandText =
                    " " & vbCrLf &
                    "	SELECT		ID " & vbCrLf &
                    "	FROM		INVENTURA_Dynamic_Order with (nolock) " & vbCrLf &
                    "	WHERE		PhysicalCorrectionsProtocolID = " & ProtocolID & " "
                    ' Set together with CommandText before the first Read call;
                    ' CountPhysicalProtocolItems uses the same timeout of 1800.
                    Cmd.CommandTimeout = 1800

                    Do While Cmd.Read()

                        ' Each ID goes through ToInt32 with -1 as its argument, and rows are added
                        ' in reader order with no deduplication and no check on that value.
                        Result.Add(Cmd.Reader("ID").ToString().ToInt32(-1))

                    Loop

                End If

                Return Result

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return New List(Of Integer)
            End Try

        End Using

    End Function

    ''' <summary>
    ''' Returns only the group query of the main band. The search text is empty, so no extra
    ''' predicate is spliced in, and the child band built alongside is discarded.
    ''' </summary>
    Public Shared Function GetPhysicalProtocolGeneratingSQLString(Inventory As DynamicInventory) As String
        Dim MainBand As IxlezaGridBand = Nothing
        Dim ChildBand As IxlezaGridBand = Nothing
        Call GetPhysicalProtocolGeneratingGridBands(Inventory, "", MainBand, ChildBand)

        Return MainBand.QrySelection
    End Function

    ''' <summary>
    ''' Builds two linked grid bands for an inventory. MainBand lists product groups with stock,
    ''' counted quantities, prices and differences, and ChildBand lists the location orders for
    ''' those groups. Both are restricted by the same product-group ID subquery, whose sources
    ''' depend on Inventory.InventoryType. SearchTextQry is spliced in verbatim as an extra AND
    ''' predicate, so it must be a valid T-SQL condition; blank text adds nothing. On an exception
    ''' the error is logged, and the ByRef bands keep whatever they held when it was thrown.
    ''' </summary>
    Public Shared Sub GetPhysicalProtocolGeneratingGridBands(Inventory As DynamicInventory, SearchTextQry As String, ByRef MainBand As IxlezaGridBand, ByRef ChildBand As IxlezaGridBand)
        Try

            ' Every order of the inventory, whatever its status. It is reused as the IN list for
            ' counted items, location orders and both quantity summaries.
            Dim OrderIDsSQL As String =
                " SELECT ID FROM INVENTURA_Dynamic_Order with (nolock) WHERE InventoryID = " & Inventory.ID & " "

            ' Positions of finished orders only; the cycle-count branch uses them to limit which
            ' dynamic locations contribute groups.
            Dim LocationIDsSQL As String =
                " " & vbCrLf &
                "	SELECT		PositionID  " & vbCrLf &
                "	FROM		INVENTURA_Dynamic_Order			with (nolock) " & vbCrLf &
                "	WHERE		InventoryID = " & Inventory.ID & " " & vbCrLf &
                "			AND Status IN (" & DynamicInventoryOrderStatus.Finished & ") "

            ' A preset unit price wins. Otherwise, when summed MJ_FIFO is zero or null, the lowest
            ' positive Cena_Nakupni among the group's ID_Level 2 products is used; otherwise
            ' summed FIFO_Hodnota is divided by summed MJ_FIFO. Example: 1200 over 40 gives 30,
            ' and with 0 units and child prices 25 and 28 it gives 25. The CASE keeps zero out of
            ' the divisor, and isnull turns a missing price into 0. The expression is inlined into
            ' every price column.
            Dim TSQLUnitPrice As String =
                " isnull(INVENTURA_Dynamic_Inventory_PresetItem.PresetUnitPrice, CASE WHEN isnull(SKLAD_Karty_Summary.MJ_FIFO_Summary, 0) = 0 THEN isnull(NC.MinNC, 0) ELSE isnull(SKLAD_Karty_Summary.FIFO_Hodnota_Summary, 0) / isnull(SKLAD_Karty_Summary.MJ_FIFO_Summary, 0) END) "

            ' Position lookup used by the child band to show the position text of each location
            ' order.
            Dim PositionsSQLCode As String = Position.TablePositionsWithPattern

            Dim ProductGroupIDsSQL As String = ""

            ' The branch decides which product groups enter both bands; FastInventory, and any
            ' type not listed, leaves ProductGroupIDsSQL as an empty string.
            Select Case Inventory.InventoryType
                Case Ixleza.ERP.Warehouse.Inventory.InventoryType.FastInventory 'Rychlá inventura
                    ProductGroupIDsSQL =
                        ""

                Case Ixleza.ERP.Warehouse.Inventory.InventoryType.FullInventory 'Úplná inventura
                    ' Full inventory takes the union of three sources: groups counted in this
                    ' inventory's orders, parents of products with nonzero MJ_FIFO on SKLAD_Karty
                    ' rows of the inventory's warehouse, and preset groups. UNION drops
                    ' duplicates. Groups preset with PresetIsIgnored = 1 are then removed even if
                    ' they were counted or have stock, and a non-blank search predicate is ANDed
                    ' after that.
                    ProductGroupIDsSQL =
                        vbCrLf &
                        "	SELECT		ProductGroupIDs.ID " & vbCrLf &
                        "	FROM		(	SELECT		INVENTURA_Dynamic_Order_Item.ProductGroupID		ID " & vbCrLf &
                        "					FROM		INVENTURA_Dynamic_Order_Item	with (nolock) " & vbCrLf &
                        "					WHERE		INVENTURA_Dynamic_Order_Item.OrderID IN (" & OrderIDsSQL & ") " & vbCrLf &
                        "					UNION " & vbCrLf &
                        "					SELECT		SKLAD_Produkty.ID_Parent						ID " & vbCrLf &
                        "					FROM		SKLAD_Karty			WITH (NOLOCK) " & vbCrLf &
                        "					LEFT JOIN	SKLAD_Produkty		WITH (NOLOCK)	ON	SKLAD_Produkty.ID = SKLAD_Karty.ID_Produkt " & vbCrLf &
                        "					WHERE		SKLAD_Karty.MJ_FIFO <> 0 " & vbCrLf &
                        "							AND	SKLAD_Karty.ID_Sklad = " & Inventory.WarehouseID & " " & vbCrLf &
                        "					UNION " & vbCrLf &
                        "					SELECT		ProductGroupID " & vbCrLf &
                        "					FROM		INVENTURA_Dynamic_Inventory_PresetItem		with (nolock) " & vbCrLf &
                        "					WHERE		InventoryID = " & Inventory.ID & " " & vbCrLf &
                        "				) ProductGroupIDs " & vbCrLf &
                        "	LEFT JOIN	SKLAD_Produkty						WITH (NOLOCK) ON SKLAD_Produkty.ID = ProductGroupIDs.ID AND SKLAD_Produkty.ID_Level = 1  " & vbCrLf &
                        "	WHERE		ProductGroupIDs.ID NOT IN (	SELECT		ProductGroupID " & vbCrLf &
                        "											FROM		INVENTURA_Dynamic_Inventory_PresetItem		with (nolock) " & vbCrLf &
                        "											WHERE		InventoryID = " & Inventory.ID & " " & vbCrLf &
                        "													AND	PresetIsIgnored = 1	)	" & vbCrLf &
                        "	" & If(SearchTextQry.Trim().Length > 0, " AND " & SearchTextQry, "") & " " & vbCrLf &
                        "	 "

                Case Ixleza.ERP.Warehouse.Inventory.InventoryType.CycleCount 'Cyklická inventura
                    ' Cycle count differs from full inventory only in the middle source. Instead
                    ' of everything with stock in the warehouse, it takes the ID_Skupina of
                    ' non-deleted SKLAD_Karty_Umisteni_Dynamicke rows whose ID_Pozice is a
                    ' position of a finished order.
                    ProductGroupIDsSQL =
                        vbCrLf &
                        "	SELECT		ProductGroupIDs.ID " & vbCrLf &
                        "	FROM		(	SELECT		INVENTURA_Dynamic_Order_Item.ProductGroupID		ID " & vbCrLf &
                        "					FROM		INVENTURA_Dynamic_Order_Item	with (nolock) " & vbCrLf &
                        "					WHERE		INVENTURA_Dynamic_Order_Item.OrderID IN (" & OrderIDsSQL & ") " & vbCrLf &
                        "					UNION " & vbCrLf &
                        "					SELECT		SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina	ID " & vbCrLf &
                        "					FROM		SKLAD_Karty_Umisteni_Dynamicke		WITH (NOLOCK) " & vbCrLf &
                        "					WHERE		SKLAD_Karty_Umisteni_Dynamicke.IsDeleted = 0 " & vbCrLf &
                        "							AND	SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice IN (" & LocationIDsSQL & ") " & vbCrLf &
                        "					UNION " & vbCrLf &
                        "					SELECT		ProductGroupID " & vbCrLf &
                        "					FROM		INVENTURA_Dynamic_Inventory_PresetItem		with (nolock) " & vbCrLf &
                        "					WHERE		InventoryID = " & Inventory.ID & " " & vbCrLf &
                        "				) ProductGroupIDs " & vbCrLf &
                        "	LEFT JOIN	SKLAD_Produkty						WITH (NOLOCK) ON SKLAD_Produkty.ID = ProductGroupIDs.ID AND SKLAD_Produkty.ID_Level = 1  " & vbCrLf &
                        "	WHERE		ProductGroupIDs.ID NOT IN (	SELECT		ProductGroupID " & vbCrLf &
                        "											FROM		INVENTURA_Dynamic_Inventory_PresetItem		with (nolock) " & vbCrLf &
                        "											WHERE		InventoryID = " & Inventory.ID & " " & vbCrLf &
                        "													AND	PresetIsIgnored = 1	)	" & vbCrLf &
                        "	" & If(SearchTextQry.Trim().Length > 0, " AND " & SearchTextQry, "") & " " & vbCrLf &
                        "	 "

            End Select


            ' QuantityBefore sums MJ_FIFO of the group's ID_Level 2 products in the inventory's
            ' warehouse. QuantityAfter sums counted item quantities over all the inventory's
            ' orders, and QuantityAfterFirstPhase counts only items inserted before
            ' FirstPhaseFinishedDate, or before now while that is null. Example: before 10 and
            ' counted 12, with 11 counted before phase one ended, gives QuantityDifference 2 and a
            ' phase difference of 1. The supplier join matches only on a surplus, using the preset
            ' supplier or else IDDodavatelPrimarni, so shortages get SupplierID -1. A null or
            ' non-positive MinOrderMJ becomes 1.
            Dim ProductGroupSelectSQL As String =
                " " & vbCrLf &
                "	SELECT		SKLAD_Produkty.ID																						ID, " & vbCrLf &
                "				isnull(SKLAD_Produkty.Kod_Zbozi, '')																	ProductGroupCode, " & vbCrLf &
                "				isnull(SKLAD_Produkty.TecDoc_Kod, '')																	ProductGroupTecDocCode, " & vbCrLf &
                "				isnull(SKLAD_Produkty.TecDoc_BrandID, '')																ProductGroupBrandID, " & vbCrLf &
                "				isnull(SKLAD_Produkty.TecDoc_BrandName, '')																ProductGroupBrandName, " & vbCrLf &
                "				isnull(SKLAD_CIS_Nazvy.Nazev, '')																		ProductGroupName, " & vbCrLf &
                "				CASE WHEN INVENTURA_Dynamic_Inventory_PresetItem.PresetSupplierID IS NOT NULL THEN 1 ELSE 0 END			PresetSupplier,	" & vbCrLf &
                "				isnull(Supplier.ID, -1)																					SupplierID,	" & vbCrLf &
                "				isnull(Supplier.JeDodavatel_Zkratka, '')																SupplierShortName,	" & vbCrLf &
                "				isnull(Supplier.NazevFirmy, '')																			SupplierName, 	" & vbCrLf &
                "				CASE WHEN INVENTURA_Dynamic_Inventory_PresetItem.PresetUnitPrice IS NOT NULL THEN 1 ELSE 0 END			PresetUnitPrice,	" & vbCrLf &
                "				" & TSQLUnitPrice & "																					UnitPrice, " & vbCrLf &
                "				CASE WHEN INVENTURA_Dynamic_Inventory_PresetItem.PresetNote IS NOT NULL THEN 1 ELSE 0 END 				PresetNote,	" & vbCrLf &
                "				isnull(INVENTURA_Dynamic_Inventory_PresetItem.PresetNote, '')											Note,	" & vbCrLf &
                "				CASE WHEN SKLAD_Produkty.MinOrderMJ <= 0 THEN 1 ELSE isnull(SKLAD_Produkty.MinOrderMJ, 1) END			MultipleOrderQuantity, " & vbCrLf &
                "				isnull(SKLAD_Karty_Summary.MJ_FIFO_Summary, 0)															QuantityBefore, " & vbCrLf &
                "				isnull(INVENTURA_Dynamic_SummaryItemAfterFirstPhase.QuantityChecked, 0)									QuantityAfterFirstPhase, " & vbCrLf &
                "				isnull(INVENTURA_Dynamic_SummaryItem.QuantityChecked, 0)												QuantityAfter, " & vbCrLf &
                "				isnull(INVENTURA_Dynamic_SummaryItem.QuantityChecked, 0) - isnull(INVENTURA_Dynamic_SummaryItemAfterFirstPhase.QuantityChecked, 0)			QuantityDifferenceFirstAndSecondPhase, " & vbCrLf &
                "				isnull(INVENTURA_Dynamic_SummaryItem.QuantityChecked, 0) - isnull(SKLAD_Karty_Summary.MJ_FIFO_Summary, 0)			QuantityDifference, " & vbCrLf &
                "				" & TSQLUnitPrice & " * isnull(SKLAD_Karty_Summary.MJ_FIFO_Summary, 0)											TotalPriceBefore, " & vbCrLf &
                "				" & TSQLUnitPrice & " * isnull(INVENTURA_Dynamic_SummaryItemAfterFirstPhase.QuantityChecked, 0)					TotalPriceAfterFirstPhase, " & vbCrLf &
                "				" & TSQLUnitPrice & " * isnull(INVENTURA_Dynamic_SummaryItem.QuantityChecked, 0)									TotalPriceAfter, " & vbCrLf &
                "				" & TSQLUnitPrice & " * (isnull(INVENTURA_Dynamic_SummaryItem.QuantityChecked, 0) - isnull(SKLAD_Karty_Summary.MJ_FIFO_Summary, 0))		TotalPriceDifference, " & vbCrLf &
                "				isnull(SKLAD_Karty_Summary.MJ_Rezervace_Summary, 0)														QuantityReserved, " & vbCrLf &
                "				isnull(LocationOrders.NumberOfRunningOrders, 0)															NumberOfRunningLocationOrders, " & vbCrLf &
                "				isnull(LocationOrders.NumberOfOrders, 0)																NumberOfLocationOrders, " & vbCrLf &
                "				CASE WHEN isnull(LocationOrders.NumberOfRunningOrders, 0) > 0 THEN isnull(AssignedUser.ID, '') ELSE -1 END			AssignedUserID, " & vbCrLf &
                "				CASE WHEN isnull(LocationOrders.NumberOfRunningOrders, 0) > 0 THEN isnull(AssignedUser.Uzivatel, '') ELSE '' END	AssignedUserName " & vbCrLf &
                "	FROM		SKLAD_Produkty							WITH (NOLOCK)  " & vbCrLf &
                "	LEFT JOIN	INVENTURA_Dynamic_Inventory_PresetItem	with (nolock)	ON	INVENTURA_Dynamic_Inventory_PresetItem.ProductGroupID = SKLAD_Produkty.ID " & vbCrLf &
                "												AND INVENTURA_Dynamic_Inventory_PresetItem.InventoryID = " & Inventory.ID & " " & vbCrLf &
                "	LEFT JOIN	(	SELECT		INVENTURA_Dynamic_Order_Item.ProductGroupID, " & vbCrLf &
                "								Sum(INVENTURA_Dynamic_Order_Item.Quantity) QuantityChecked " & vbCrLf &
                "					FROM		INVENTURA_Dynamic_Order			WITH (NOLOCK) " & vbCrLf &
                "					LEFT JOIN	INVENTURA_Dynamic_Order_Item	WITH (NOLOCK) ON INVENTURA_Dynamic_Order_Item.OrderID = INVENTURA_Dynamic_Order.ID " & vbCrLf &
                "					WHERE		INVENTURA_Dynamic_Order.ID IN (" & OrderIDsSQL & ")  " & vbCrLf &
                "							AND	INVENTURA_Dynamic_Order_Item.InsertedDate < (SELECT isnull(FirstPhaseFinishedDate, GetDate()) FROM INVENTURA_Dynamic_Inventory with (nolock) WHERE ID = " & Inventory.ID & ") " & vbCrLf &
                "					GROUP BY	INVENTURA_Dynamic_Order_Item.ProductGroupID " & vbCrLf &
                "				) INVENTURA_Dynamic_SummaryItemAfterFirstPhase ON INVENTURA_Dynamic_SummaryItemAfterFirstPhase.ProductGroupID = SKLAD_Produkty.ID " & vbCrLf &
                "	LEFT JOIN	(	SELECT		INVENTURA_Dynamic_Order_Item.ProductGroupID, " & vbCrLf &
                "								Sum(INVENTURA_Dynamic_Order_Item.Quantity) QuantityChecked " & vbCrLf &
                "					FROM		INVENTURA_Dynamic_Order			WITH (NOLOCK) " & vbCrLf &
                "					LEFT JOIN	INVENTURA_Dynamic_Order_Item	WITH (NOLOCK) ON INVENTURA_Dynamic_Order_Item.OrderID = INVENTURA_Dynamic_Order.ID " & vbCrLf &
                "					WHERE		INVENTURA_Dynamic_Order.ID IN (" & OrderIDsSQL & ")" & vbCrLf &
                "					GROUP BY	INVENTURA_Dynamic_Order_Item.ProductGroupID " & vbCrLf &
                "				) INVENTURA_Dynamic_SummaryItem ON INVENTURA_Dynamic_SummaryItem.ProductGroupID = SKLAD_Produkty.ID " & vbCrLf &
                "	LEFT JOIN	(	SELECT		SKLAD_Produkty.ID_Parent, " & vbCrLf &
                "								SKLAD_Karty.ID_Sklad, " & vbCrLf &
                "								Sum(isnull(SKLAD_Karty.MJ_FIFO, 0))			MJ_FIFO_Summary, " & vbCrLf &
                "								Sum(isnull(SKLAD_Karty.FIFO_Hodnota, 0))	FIFO_Hodnota_Summary, " & vbCrLf &
                "								Sum(isnull(SKLAD_Karty.MJ_Rezervace, 0))	MJ_Rezervace_Summary " & vbCrLf &
                "					FROM		SKLAD_Produkty		WITH (NOLOCK) " & vbCrLf &
                "					LEFT JOIN	SKLAD_Karty			WITH (NOLOCK) ON SKLAD_Karty.ID_Produkt = SKLAD_Produkty.ID " & vbCrLf &
                "					WHERE		SKLAD_Produkty.ID_Level = 2 " & vbCrLf &
                "					GROUP BY	SKLAD_Produkty.ID_Parent, " & vbCrLf &
                "								SKLAD_Karty.ID_Sklad " & vbCrLf &
                "				) SKLAD_Karty_Summary ON SKLAD_Karty_Summary.ID_Parent = SKLAD_Produkty.ID " & vbCrLf &
                "									 AND SKLAD_Karty_Summary.ID_Sklad = " & Inventory.WarehouseID & " " & vbCrLf &
                "	LEFT JOIN	(	SELECT		SKLAD_Produkty.ID_Parent			ProductGroupID, " & vbCrLf &
                "								Min(SKLAD_Produkty.Cena_Nakupni)	minNC, " & vbCrLf &
                "								Avg(SKLAD_Produkty.Cena_Nakupni)	avgNC, " & vbCrLf &
                "								Max(SKLAD_Produkty.Cena_Nakupni)	maxNC " & vbCrLf &
                "					FROM		SKLAD_Produkty		with (nolock) " & vbCrLf &
                "					WHERE		SKLAD_Produkty.Cena_Nakupni > 0 and ID_level = 2 " & vbCrLf &
                "					GROUP BY	ID_Parent " & vbCrLf &
                "				) NC ON NC.ProductGroupID = SKLAD_Produkty.ID " & vbCrLf &
                "	LEFT JOIN	SKLAD_CIS_Nazvy						WITH (NOLOCK) ON SKLAD_CIS_Nazvy.ID = SKLAD_Produkty.ID_Nazev " & vbCrLf &
                "	LEFT JOIN	SYSTEM_Kontakty			Supplier		WITH (NOLOCK)	ON	Supplier.ID = isnull(INVENTURA_Dynamic_Inventory_PresetItem.PresetSupplierID, " & Ixleza.ERP.Config.Global.Products.General.O.IDDodavatelPrimarni & ") " & vbCrLf &
                "												AND isnull(INVENTURA_Dynamic_SummaryItem.QuantityChecked, 0) - isnull(SKLAD_Karty_Summary.MJ_FIFO_Summary, 0) > 0 " & vbCrLf &
                "	LEFT JOIN	(	SELECT		SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina												ProductGroupID, " & vbCrLf &
                "								SUM(CASE WHEN INVENTURA_Dynamic_LocationOrder.FinishedDate is null THEN 1 ELSE 0 END)	NumberOfRunningOrders, " & vbCrLf &
                "								COUNT(INVENTURA_Dynamic_LocationOrder.ID)												NumberOfOrders, " & vbCrLf &
                "								Max(INVENTURA_Dynamic_LocationOrder.ID)													LastOrderID " & vbCrLf &
                "					FROM		INVENTURA_Dynamic_LocationOrder		with (nolock) " & vbCrLf &
                "					LEFT JOIN	SKLAD_Karty_Umisteni_Dynamicke		with (nolock)	ON	SKLAD_Karty_Umisteni_Dynamicke.ID = INVENTURA_Dynamic_LocationOrder.LocationID " & vbCrLf &
                "					WHERE		INVENTURA_Dynamic_LocationOrder.OrderID IN (" & OrderIDsSQL & ") " & vbCrLf &
                "					GROUP BY	SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina " & vbCrLf &
                "					) LocationOrders ON LocationOrders.ProductGroupID = SKLAD_Produkty.ID  " & vbCrLf &
                "	LEFT JOIN	INVENTURA_Dynamic_LocationOrder		LastLocationOrder	WITH (NOLOCK)	ON	LastLocationOrder.ID = LocationOrders.LastOrderID " & vbCrLf &
                "	LEFT JOIN	Std_Uzivatele						AssignedUser		WITH (NOLOCK)	ON	AssignedUser.ID = LastLocationOrder.AssignedUserID "

            ' Filters the group select to the IDs chosen by the inventory-type branch; the band
            ' also receives the unfiltered select separately.
            Dim ProductGroupQrySelection As String = ProductGroupSelectSQL & " WHERE SKLAD_Produkty.ID IN ( " & ProductGroupIDsSQL & " ) "
            ' The third argument sorts by product code, with a null code treated as empty, then by
            ' ID to break ties.
            MainBand = New IxlezaGridBand(ProductGroupQrySelection, ProductGroupSelectSQL, "isnull(SKLAD_Produkty.Kod_Zbozi, ''), ID")

            ' Location orders under any of the inventory's orders, with creator, assignee,
            ' terminal, status and position. The status text comes from a translated T-SQL
            ' expression over the status code.
            Dim LocationOrderSelectSQL As String =
                " " & vbCrLf &
                "	SELECT		INVENTURA_Dynamic_LocationOrder.ID																			ID, " & vbCrLf &
                "				SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina																	ProductGroupID, " & vbCrLf &
                "				INVENTURA_Dynamic_LocationOrder.CreatedDate																	CreatedDate, " & vbCrLf &
                "				INVENTURA_Dynamic_LocationOrder.CreatedUserID																CreatedUserID, " & vbCrLf &
                "				isnull(CreatedUser.Uzivatel, '')																			CreatedUserName, " & vbCrLf &
                "				INVENTURA_Dynamic_LocationOrder.AssignedUserID																AssignedUserID, " & vbCrLf &
                "				isnull(AssignedUser.Uzivatel, '')																			AssignedUserName, " & vbCrLf &
                "				INVENTURA_Dynamic_LocationOrder.StartedDate																	StartedDate, " & vbCrLf &
                "				INVENTURA_Dynamic_LocationOrder.StartedTerminalSN															TerminalSN, " & vbCrLf &
                "				INVENTURA_Dynamic_LocationOrder.FinishedDate																FinishedDate, " & vbCrLf &
                "				INVENTURA_Dynamic_LocationOrder.Status																		StatusID, " & vbCrLf &
                "				" & Ixleza.ERP.Culture.Translation.SQLTranslator.TSQLDynamicInventoryOrderStatus("INVENTURA_Dynamic_LocationOrder.Status", "") & " 		StatusText, " & vbCrLf &
                "				Positions.Position																							Position " & vbCrLf &
                "	FROM		INVENTURA_Dynamic_LocationOrder		with (nolock) " & vbCrLf &
                "	LEFT JOIN	SKLAD_Karty_Umisteni_Dynamicke		with (nolock)	ON	SKLAD_Karty_Umisteni_Dynamicke.ID = INVENTURA_Dynamic_LocationOrder.LocationID " & vbCrLf &
                "	LEFT JOIN	(" & PositionsSQLCode & ") Positions ON Positions.ID = SKLAD_Karty_Umisteni_Dynamicke.ID_Pozice " & vbCrLf &
                "	LEFT JOIN	std_Uzivatele		CreatedUser		WITH (NOLOCK) ON CreatedUser.ID = INVENTURA_Dynamic_LocationOrder.CreatedUserID " & vbCrLf &
                "	LEFT JOIN	std_Uzivatele		AssignedUser	WITH (NOLOCK) ON AssignedUser.ID = INVENTURA_Dynamic_LocationOrder.AssignedUserID " & vbCrLf &
                "	WHERE		INVENTURA_Dynamic_LocationOrder.OrderID IN (" & OrderIDsSQL & ") "

            ' Wrapped in a derived table because ProductGroupID is a column alias, which T-SQL
            ' cannot reference in the WHERE of the same SELECT. The filter reuses the main band's
            ' ID subquery, so both bands cover the same groups.
            Dim LocationOrderQrySelection As String = " SELECT * FROM (" & LocationOrderSelectSQL & ") DTBL WHERE ProductGroupID IN ( " & ProductGroupIDsSQL & " ) "
            ' The band is named LocationOrders and sorted newest first by ID. It is linked through
            ' ProductGroupID, which carries the same values as the main band's ID column.
            ChildBand = New IxlezaGridBand("LocationOrders", LocationOrderQrySelection, LocationOrderSelectSQL, "ID DESC", "ProductGroupID")

        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Runs the main band query and keeps one PhysicalProtocolItem per product group whose counted
    ''' quantity differs from stock. Results are keyed and ordered by product group ID, not by the
    ''' band's sort. Any exception raised while building or reading the query is logged and yields
    ''' an empty list.
    ''' </summary>
    Public Shared Function CountPhysicalProtocolItems(Inventory As DynamicInventory) As SortedList(Of Integer, PhysicalProtocolItem)

        Using Cmd As New SQLCommand

            Try

                Dim SqlQry As String = PhysicalProtocol.GetPhysicalProtocolGeneratingSQLString(Inventory)

                Cmd.CommandTimeout = 1800
                Cmd.CommandText = SqlQry

                Dim Result As New SortedList(Of Integer, PhysicalProtocolItem)

                Do While Cmd.Read()

                    Dim PrID As Integer = Cmd.Reader("ID").ToString.ToInt32(-1)

                    ' A row needs a positive ID, a group not seen yet and a nonzero difference; if
                    ' an ID repeats, its first row is kept. Example: stock 10 and counted 10 give
                    ' difference 0, so the group is left out. Plain And evaluates both the key
                    ' check and the difference check for every positive ID.
                    If PrID > 0 AndAlso
                        (Not Result.ContainsKey(PrID) And
                        Not Cmd.Reader("QuantityDifference").ToString.ToDouble = 0) Then

                        Dim ProtocolItem As New PhysicalProtocolItem

                        ProtocolItem.ProductGroupID = PrID
                        ProtocolItem.ProductGroupCode = Cmd.Reader("ProductGroupCode").ToString.Trim()
                        ProtocolItem.ProductGroupTecDocCode = Cmd.Reader("ProductGroupTecDocCode").ToString.Trim()
                        ' The brand ID goes through ToInt32(-1) and is stored back as text.
                        ProtocolItem.ProductGroupBrandID = CStr(Cmd.Reader("ProductGroupBrandID").ToString.ToInt32(-1))
                        ProtocolItem.ProductGroupBrandName = Cmd.Reader("ProductGroupBrandName").ToString.Trim()
                        ProtocolItem.ProductGroupName = Cmd.Reader("ProductGroupName").ToString.Trim()
                        ' The supplier is kept only for a surplus, repeating the condition the SQL
                        ' supplier join already applies; a shortage gives -1.
                        ProtocolItem.SupplierID = If(Cmd.Reader("QuantityDifference").ToString.ToDouble > 0, Cmd.Reader("SupplierID").ToString.ToInt32(-1), -1)
                        ProtocolItem.MultipleOrderQuantity = CDec(Cmd.Reader("MultipleOrderQuantity").ToString.ToDouble)
                        ProtocolItem.QuantityInStock = CDec(Cmd.Reader("QuantityBefore").ToString.ToDouble)
                        ProtocolItem.QuantityChecked = CDec(Cmd.Reader("QuantityAfter").ToString.ToDouble)
                        ProtocolItem.QuantityDifference = CDec(Cmd.Reader("QuantityDifference").ToString.ToDouble)
                        ProtocolItem.UnitPrice = CDec(Cmd.Reader("UnitPrice").ToString.ToDouble)
                        ' Recomputed in Decimal instead of read from TotalPriceDifference.
                        ' Example: unit price 30 and difference -3 give -90, so a shortage has a
                        ' negative total.
                        ProtocolItem.TotalPrice = ProtocolItem.UnitPrice * ProtocolItem.QuantityDifference

                        Result.Add(PrID, ProtocolItem)

                    End If

                Loop

                Return Result

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return New SortedList(Of Integer, PhysicalProtocolItem)
            End Try

        End Using

    End Function

    ''' <summary>
    ''' Reads the stored items of a saved protocol, one PhysicalProtocolItem per
    ''' INVENTURA_Dynamic_Protocol_Item row, with no filter on the difference and no deduplication.
    ''' Product details join only for ID_Level 1 products, so for other IDs the code and name fields
    ''' come back empty through DBNull's ToString. A ProtocolID of zero or less returns an empty
    ''' list before any SQL is built, and errors are logged and also give an empty list.
    ''' </summary>
    Public Shared Function LoadPhysicalProtocolItems(ProtocolID As Integer) As List(Of PhysicalProtocolItem)

        Using Cmd As New SQLCommand

            Try

                If ProtocolID <= 0 Then Return New List(Of PhysicalProtocolItem)

                Dim Result As New List(Of PhysicalProtocolItem)

                Dim PositionsSQLCode As String = Position.TablePositionsWithPattern
                ' TotalPrice is computed in SQL from the stored UnitPrice and QuantityDifference.
                Cmd.CommandText =
                    " " & vbCrLf &
                    "	SELECT		INVENTURA_Dynamic_Protocol_Item.ID																					ID, " & vbCrLf &
                    "				INVENTURA_Dynamic_Protocol_Item.ProtocolID																			ProtocolID, " & vbCrLf &
                    "				INVENTURA_Dynamic_Protocol_Item.ProductGroupID																		ProductGroupID, " & vbCrLf &
                    "				SKLAD_Produkty.TecDoc_Kod																							ProductGroupTecDocCode, " & vbCrLf &
                    "				SKLAD_Produkty.TecDoc_BrandID																						ProductGroupBrandID, " & vbCrLf &
                    "				SKLAD_Produkty.Kod_Zbozi																							ProductGroupCode, " & vbCrLf &
                    "				SKLAD_Produkty.TecDoc_BrandName																						ProductGroupBrandName, " & vbCrLf &
                    "				SKLAD_CIS_Nazvy.Nazev																								ProductGroupName, " & vbCrLf &
                    "				INVENTURA_Dynamic_Protocol_Item.SupplierID																			SupplierID, " & vbCrLf &
                    "				SYSTEM_Kontakty.NazevFirmy																							SupplierName, " & vbCrLf &
                    "				SYSTEM_Kontakty.JeDodavatel_Zkratka																					SupplierNameShort, " & vbCrLf &
                    "				INVENTURA_Dynamic_Protocol_Item.UnitPrice																			UnitPrice, " & vbCrLf &
                    "				INVENTURA_Dynamic_Protocol_Item.UnitPrice * INVENTURA_Dynamic_Protocol_Item.QuantityDifference						TotalPrice, " & vbCrLf &
                    "				INVENTURA_Dynamic_Protocol_Item.QuantityBefore																		QuantityBefore, " & vbCrLf &
                    "				INVENTURA_Dynamic_Protocol_Item.QuantityAfter																		QuantityAfter, " & vbCrLf &
                    "				INVENTURA_Dynamic_Protocol_Item.QuantityDifference																	QuantityDifference " & vbCrLf &
                    "	FROM		INVENTURA_Dynamic_Protocol_Item		with (nolock) " & vbCrLf &
                    "	LEFT JOIN	SKLAD_Produkty						WITH (NOLOCK) ON SKLAD_Produkty.ID = INVENTURA_Dynamic_Protocol_Item.ProductGroupID AND SKLAD_Produkty.ID_Level = 1 " & vbCrLf &
                    "	LEFT JOIN	SKLAD_CIS_Nazvy						WITH (NOLOCK) ON SKLAD_CIS_Nazvy.ID = SKLAD_Produkty.ID_Nazev " & vbCrLf &
                    "	LEFT JOIN	SYSTEM_Kontakty						WITH (NOLOCK) ON SYSTEM_Kontakty.ID = INVENTURA_Dynamic_Protocol_Item.SupplierID " & vbCrLf &
                    "	WHERE		INVENTURA_Dynamic_Protocol_Item.ProtocolID = " & ProtocolID & " " & vbCrLf &
                    "	 "

                Do While Cmd.Read()

                    Dim Item As New PhysicalProtocolItem

                    ' Unlike CountPhysicalProtocolItems, this sets the item's own row ID and fills
                    ' the supplier name fields from the contact join.
                    Item.ID = Cmd.Reader("ID").ToString.ToInt32(-1)
                    Item.ProductGroupID = Cmd.Reader("ProductGroupID").ToString.ToInt32(-1)
                    Item.ProductGroupCode = Cmd.Reader("ProductGroupCode").ToString.Trim()
                    Item.ProductGroupBrandName = Cmd.Reader("ProductGroupBrandName").ToString.Trim()
                    Item.ProductGroupName = Cmd.Reader("ProductGroupName").ToString.Trim()
                    Item.SupplierID = Cmd.Reader("SupplierID").ToString.ToInt32(-1)
                    Item.SupplierName = Cmd.Reader("SupplierName").ToString.Trim()
                    Item.SupplierNameShort = Cmd.Reader("SupplierNameShort").ToString.Trim()
                    Item.UnitPrice = CDec(Cmd.Reader("UnitPrice").ToString.ToDouble())
                    Item.TotalPrice = CDec(Cmd.Reader("TotalPrice").ToString.ToDouble())
                    Item.QuantityInStock = CDec(Cmd.Reader("QuantityBefore").ToString.ToDouble())
                    Item.QuantityChecked = CDec(Cmd.Reader("QuantityAfter").ToString.ToDouble())
                    Item.QuantityDifference = CDec(Cmd.Reader("QuantityDifference").ToString.ToDouble())

                    ' Items keep reader order, and the query has no ORDER BY, so that order is
                    ' whatever SQL Server returns.
                    Result.Add(Item)

                Loop

                Return Result

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return New List(Of PhysicalProtocolItem)
            End Try

        End Using

    End Function

End Class
End Namespace
