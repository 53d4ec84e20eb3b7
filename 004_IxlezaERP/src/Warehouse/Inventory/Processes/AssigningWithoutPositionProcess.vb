' Puts stock that has no dynamic location onto one chosen position, in a background worker. Run
' stores the inventory, warehouse and position IDs before starting the worker. Process counts and
' then reads, per product group, the summed positive MJ_FIFO of the warehouse's cards. Only groups
' with no undeleted row in SKLAD_Karty_Umisteni_Dynamicke are included. Each group is mapped to a
' location at PositionID, and in a second pass the quantities are added to those locations.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Warehouse.Locations

Namespace Warehouse.Inventory.Processes

	''' <summary>
	''' Zápis zboží bez pozice na pozici, zapisuje se do karet položky, které v datu inventury nemají zapsánu pozici
	''' </summary>
	Public Class AssigningWithoutPositionProcess
		Inherits Processing.AsyncWorker

		Public InventoryID As Integer = -1
		Public WarehouseID As Integer = -1
		Public PositionID As Integer = -1

		Public Sub New()
			MyBase.New(True, "Zápis zboží bez pozice na pozici", False, Processing.PerformanceImpact.mid)
		End Sub

		Public Sub Run(ByVal InventoryID As Integer, ByVal WarehouseID As Integer, ByVal PositionID As Integer)

			Me.InventoryID = InventoryID
			Me.WarehouseID = WarehouseID
			Me.PositionID = PositionID
			MyBase.RunAsync()

		End Sub

		Protected Overrides Sub Process()

			Using cmd As New NSCore.SQLClient.SQLCommand

				Try

					' A PositionID of 0 or less ends the run before any query, and the Using block
					' still disposes the command. InventoryID is only checked for being positive,
					' since the queries filter by warehouse alone.
					If Me.PositionID <= 0 Then
						Exit Sub
					End If

					ReportProgress(2, 0, "Inicializace zápisu zboží na pozici", 1, 0, "")
					If Me.InventoryID > 0 Then

						Dim dny_prirustky = New SortedList(Of Integer, Double)

						'' načtení produktů, které nemají v inventuře zapsánu pozici
						cmd.CommandText = "
	SELECT		Count(DISTINCT SKLAD_Produkty.ID_Parent)		NumberOfRecords 
	FROM		SKLAD_Karty						with (nolock) 
	LEFT JOIN	SKLAD_Produkty					with (nolock) on	SKLAD_Produkty.ID = SKLAD_Karty.ID_Produkt 
	WHERE		SKLAD_Karty.ID_Sklad = " & Me.WarehouseID & " 
			AND SKLAD_Karty.MJ_FIFO > 0 
			AND	SKLAD_Produkty.ID_Parent NOT IN	(	SELECT		SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina	ProductGroupID 
													FROM		SKLAD_Karty_Umisteni_Dynamicke	with (nolock) 
													WHERE		SKLAD_Karty_Umisteni_Dynamicke.ID_Sklad = " & Me.WarehouseID & " 
															AND isnull(SKLAD_Karty_Umisteni_Dynamicke.IsDeleted, 0) = 0 
												) 
	 
	 "
						' This counts product groups, matching the next query's one row per product
						' group, and serves only as the progress total.
						Dim cnt As Integer = cmd.ScalarInt32
						' Grouped by ID_Parent, so each row is one product group with its total
						' quantity from cards that hold stock.
						cmd.CommandText = "
	SELECT		SKLAD_Produkty.ID_Parent				ProductGroupID, 
				isnull(SUM(SKLAD_Karty.MJ_FIFO), 0)		Quantity 
	FROM		SKLAD_Karty						with (nolock) 
	LEFT JOIN	SKLAD_Produkty					with (nolock) on	SKLAD_Produkty.ID = SKLAD_Karty.ID_Produkt 
	WHERE		SKLAD_Karty.ID_Sklad = " & Me.WarehouseID & " 
			AND SKLAD_Karty.MJ_FIFO > 0 
			AND	SKLAD_Produkty.ID_Parent NOT IN	(	SELECT		SKLAD_Karty_Umisteni_Dynamicke.ID_Skupina	ProductGroupID 
													FROM		SKLAD_Karty_Umisteni_Dynamicke	with (nolock) 
													WHERE		SKLAD_Karty_Umisteni_Dynamicke.ID_Sklad = " & Me.WarehouseID & " 
															AND isnull(SKLAD_Karty_Umisteni_Dynamicke.IsDeleted, 0) = 0 
												) 
	GROUP BY	SKLAD_Produkty.ID_Parent 
	 "
						Dim idx As Integer = 0
						Dim idlokace As Integer = -1
						Do While cmd.Read
							idx += 1
							' A group ID that does not parse becomes -1, and a location ID of 0 or
							' less skips the row. If two groups map to the same location, only the
							' first group's quantity is kept.
							idlokace = Locations.DynamicLocation.GetLocationID(cmd.Reader("ProductGroupID").ToString().ToInt32(-1), Me.PositionID, Me.WarehouseID)
							If idlokace > 0 Then
								If Not dny_prirustky.ContainsKey(idlokace) Then
									dny_prirustky.Add(idlokace, cmd.Reader("Quantity").ToString().ToDouble())
								End If
							End If

							ReportProgress(2, 0, "Inicializace zápisu zboží na pozici", cnt, idx, "Položky " & CStr(idx) & " z " & CStr(cnt))
						Loop

						Dim counter As Integer = 0
						For Each idlokace In dny_prirustky.Keys
							counter += 1
							' CInt rounds the summed quantity to a whole number, to even on
							' halves: 2.5 gives 2 and 3.5 gives 4.
							Locations.DynamicLocation.AddQuantity(idlokace, CInt(dny_prirustky(idlokace)), DynamicLocationMovementType.DynamicInventory, -1, -1, -1, -1, -1)
							ReportProgress(2, 1, "Zápis zboží na pozici", dny_prirustky.Count, counter, "Položky " & CStr(counter) & " z " & CStr(dny_prirustky.Count))
						Next
					End If

				Catch ex As Exception
					Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
				End Try

			End Using

		End Sub

	End Class

End Namespace
