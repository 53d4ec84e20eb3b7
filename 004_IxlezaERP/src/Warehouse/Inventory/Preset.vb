' Maintains preset rows in INVENTURA_Dynamic_Inventory_PresetItem, one per inventory and product
' group, each holding an optional supplier, unit price, ignored flag and note. The Clear methods
' null one column for a set of groups and then purge rows left with no supplier, price or ignored
' flag. SetIgnored inserts or updates the flag, while LoadPresetItem and SavePresetItem read and
' write a single row as a PresetChange. CountInformationsToChange only computes proposed
' PresetChange values per group, and ApplyPresetChanges sends their GetUpdateString SQL as one
' batch. Each method catches and logs exceptions through Logger.LogEx rather than rethrowing them.
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Warehouse.Inventory
''' <summary>
''' All members are Shared and each one opens its own SQLCommand, so calls share no state and no
''' transaction. A Clear method and the ClearUnusedPresets it calls therefore run as separate
''' statements.
''' </summary>
Public Class Preset

	''' <summary>
	''' Deletes every preset row of the inventory, whatever its columns hold. On failure the error
	''' is only logged, so the caller cannot tell whether any rows were removed.
	''' </summary>
	Public Shared Sub ClearAllPresets( InventoryID as Integer )
		Using dbComm as new SQLCommand()
			Try
				dbComm.CommandText = " DELETE FROM INVENTURA_Dynamic_Inventory_PresetItem WHERE InventoryID = " & InventoryID & " " 
				dbComm.ExecuteNonQuery()
			Catch ex as exception
				Logger.LogEx( ex, System.Reflection.MethodBase.GetCurrentMethod() )
			End Try
		End Using
	End Sub

	''' <summary>
	''' A row counts as unused when supplier, unit price and ignored flag are all NULL. PresetNote
	''' is not checked, so a row whose only value is a note is deleted too.
	''' </summary>
	Public Shared Sub ClearUnusedPresets( InventoryID as Integer )
		Using dbComm as new SQLCommand()
			Try
				dbComm.CommandText = " 
	DELETE	
	FROM		INVENTURA_Dynamic_Inventory_PresetItem 
	WHERE		InventoryID = " & InventoryID & " 
			AND PresetSupplierID IS NULL 
			AND PresetUnitPrice IS NULL 
			AND PresetIsIgnored IS NULL " 
				dbComm.ExecuteNonQuery()
			Catch ex as exception
				Logger.LogEx( ex, System.Reflection.MethodBase.GetCurrentMethod() )
			End Try
		End Using
	End Sub

	''' <summary>
	''' Returns early on an empty list because String.Join would otherwise produce "IN ()", which is
	''' invalid SQL.
	''' </summary>
	Public Shared Sub ClearSupplier( InventoryID as Integer, ProductGroupIDs as List( of Integer ) )
		If ProductGroupIDs.Count = 0 Then Exit Sub
		Using dbComm as new SQLCommand()
			Try
				dbComm.CommandText = " 
	UPDATE		INVENTURA_Dynamic_Inventory_PresetItem 
	SET			PresetSupplierID = NULL	
	WHERE		InventoryID = " & InventoryID & " 
			AND ProductGroupID IN (" & String.Join(",", ProductGroupIDs) & ") " 
				dbComm.ExecuteNonQuery()
				' Runs after the column is nulled so that rows which just lost their last preset
				' value are removed rather than left as empty placeholders.
				ClearUnusedPresets(InventoryID)
			Catch ex as exception
				Logger.LogEx( ex, System.Reflection.MethodBase.GetCurrentMethod() )
			End Try
		End Using
	End Sub

	''' <summary>
	''' Same pattern as ClearSupplier, applied to PresetUnitPrice: guard against an empty list, null
	''' the column for the given groups, then purge rows that are now unused.
	''' </summary>
	Public Shared Sub ClearUnitPrice( InventoryID as Integer, ProductGroupIDs as List( of Integer ) )
		If ProductGroupIDs.Count = 0 Then Exit Sub
		Using dbComm as new SQLCommand()
			Try
				dbComm.CommandText = " 
	UPDATE		INVENTURA_Dynamic_Inventory_PresetItem 
	SET			PresetUnitPrice = NULL	
	WHERE		InventoryID = " & InventoryID & " 
			AND ProductGroupID IN (" & String.Join(",", ProductGroupIDs) & ") " 
				dbComm.ExecuteNonQuery()
				ClearUnusedPresets(InventoryID)
			Catch ex as exception
				Logger.LogEx( ex, System.Reflection.MethodBase.GetCurrentMethod() )
			End Try
		End Using
	End Sub

	''' <summary>
	''' Same pattern as ClearSupplier, applied to PresetIsIgnored. A row that held only the ignored
	''' flag disappears after the ClearUnusedPresets call.
	''' </summary>
	Public Shared Sub ClearIsIgnored( InventoryID as Integer, ProductGroupIDs as List( of Integer ) )
		If ProductGroupIDs.Count = 0 Then Exit Sub
		Using dbComm as new SQLCommand()
			Try
				dbComm.CommandText = " 
	UPDATE		INVENTURA_Dynamic_Inventory_PresetItem 
	SET			PresetIsIgnored = NULL	
	WHERE		InventoryID = " & InventoryID & " 
			AND ProductGroupID IN (" & String.Join(",", ProductGroupIDs) & ") " 
				dbComm.ExecuteNonQuery()
				ClearUnusedPresets(InventoryID)
			Catch ex as exception
				Logger.LogEx( ex, System.Reflection.MethodBase.GetCurrentMethod() )
			End Try
		End Using
	End Sub

	''' <summary>
	''' Wraps the single group in a one-element list so that both overloads share the same SQL
	''' building.
	''' </summary>
	Public Shared Sub SetIgnored( InventoryID as Integer, ProductGroupID as Integer, IsIgnored as Boolean )
		SetIgnored( InventoryID, New List( of Integer )( {ProductGroupID} ), IsIgnored )
	End Sub

	''' <summary>
	''' Builds one batch holding an IF EXISTS block per group and executes it in a single round
	''' trip. Each block updates the existing row's flag, or inserts a new row whose other preset
	''' columns are left unset. The Boolean is written as 1 or 0.
	''' </summary>
	Public Shared Sub SetIgnored( InventoryID as Integer, ProductGroupIDs as List( of Integer ), IsIgnored as Boolean )
		Using dbComm as new SQLCommand()
			Try
				Dim sqlComm as String = ""
				For Each ProductGroupID As Integer In ProductGroupIDs
					' The existence check reads with NOLOCK, and each group gets its own block. A
					' list such as {5, 7} yields two consecutive IF/ELSE statements.
					sqlComm &= " 
	IF EXISTS( SELECT * FROM INVENTURA_Dynamic_Inventory_PresetItem with (nolock) WHERE InventoryID = " & InventoryID & " AND ProductGroupID = " & ProductGroupID & ") 
		BEGIN 
			UPDATE INVENTURA_Dynamic_Inventory_PresetItem SET PresetIsIgnored = " & If( IsIgnored, 1, 0 ) & " WHERE InventoryID = " & InventoryID & " AND ProductGroupID = " & ProductGroupID & " 
		END 
	ELSE 
		BEGIN 
			INSERT INTO INVENTURA_Dynamic_Inventory_PresetItem (InventoryID, ProductGroupID, PresetIsIgnored) 
			VALUES (" & InventoryID & ", " & ProductGroupID & ", " & If( IsIgnored, 1, 0 ) & ") 
		END "
				Next
				dbComm.CommandText = sqlComm
				dbComm.ExecuteNonQuery()
			Catch ex as exception
				Logger.LogEx( ex, System.Reflection.MethodBase.GetCurrentMethod() )
			End Try
		End Using
	End Sub

	''' <summary>
	''' ProtocolItemID is not part of the query; it is only passed through into the returned
	''' PresetChange. Without a matching row, or on an error, the result carries the IDs with all
	''' four preset values set to Nothing.
	''' </summary>
	Public Shared Function LoadPresetItem( InventoryID as Integer, ProductGroupID as Integer, ProtocolItemID as Integer ) as PresetChange
		Using dbComm as new SQLCommand()
			Try
				dbComm.CommandText = "
	SELECT		PresetSupplierID, 
				PresetUnitPrice, 
				PresetIsIgnored, 
				PresetNote	
	FROM		INVENTURA_Dynamic_Inventory_PresetItem		with (nolock)			
	WHERE		InventoryID = " & InventoryID & " 
			AND	ProductGroupID = " & ProductGroupID & "	"
				' Only the first row is read, since InventoryID plus ProductGroupID is expected to
				' identify a single preset row.
				If dbComm.Read() = True Then
					' A NULL supplier or price is returned as 0, not Nothing, whereas a NULL
					' ignored flag or note stays Nothing. Callers therefore cannot tell a stored 0
					' from a missing value for these two fields.
					Dim PresetSupplierID As Integer? = If( dbComm.Reader( "PresetSupplierID" ) Is DBNull.Value, 0, dbComm.Reader( "PresetSupplierID" ).ToString().ToInt32() )
					Dim PresetUnitPrice As Decimal? = If( dbComm.Reader( "PresetUnitPrice" ) Is DBNull.Value, 0, dbComm.Reader( "PresetUnitPrice" ).ToString().ToDouble() )
					' Nothing here gives a Boolean? without a value, so an unset flag stays
					' distinct from False.
					Dim PresetIsIgnored As Boolean? = If( dbComm.Reader( "PresetIsIgnored" ) Is DBNull.Value, Nothing, dbComm.Reader( "PresetIsIgnored" ).ToString().ToBoolean() )
					Dim PresetNote As string = If( dbComm.Reader( "PresetNote" ) Is DBNull.Value, Nothing, dbComm.Reader( "PresetNote" ).ToString().trim() )
					Return New PresetChange( InventoryID, ProductGroupID, ProtocolItemID, PresetSupplierID, PresetUnitPrice, PresetIsIgnored, PresetNote )
				End If
				Return New PresetChange( InventoryID, ProductGroupID, ProtocolItemID, Nothing, Nothing, Nothing, Nothing )
			Catch ex as exception
				Logger.LogEx( ex, System.Reflection.MethodBase.GetCurrentMethod() )
				Return New PresetChange( InventoryID, ProductGroupID, ProtocolItemID, Nothing, Nothing, Nothing, Nothing )
			End Try
		End Using
	End Function

	''' <summary>
	''' Rows are never inserted here: the UPDATE affects nothing if the row does not exist yet.
	''' SetIgnored and the GetUpdateString batches of ApplyPresetChanges are the code shown that can
	''' create rows.
	''' </summary>
	Public Shared Sub SavePresetItem( Change as PresetChange )
		Using dbComm as new SQLCommand()
			Try
				' A change marked as ignored deletes the whole row instead of storing the flag.
				' That discards any supplier, price or note it held.
				If Change.IsIgnored = True Then
					dbComm.CommandText = " 
 	DELETE		
	FROM		INVENTURA_Dynamic_Inventory_PresetItem		
	WHERE		InventoryID = " & Change.InventoryID & " 
			AND	ProductGroupID = " & Change.ProductGroupID & "	"
				Else
					' This branch is reached only with IsIgnored Nothing or False, so
					' PresetIsIgnored becomes NULL or 0. Each Nothing value becomes SQL NULL. The
					' price is rendered by Utils.Numeric.ToSQLFormat with 2 decimals, and the note
					' goes in as the @PresetNote parameter, whose AddParameter return value is
					' placed into the SQL text.
					dbComm.CommandText = " 
 	UPDATE		INVENTURA_Dynamic_Inventory_PresetItem		
	SET			PresetSupplierID = " & If(Change.SupplierID Is Nothing,"NULL" , Change.SupplierID.ToString( ) ) & ",	
				PresetUnitPrice = " & If(Change.UnitPrice Is Nothing,"NULL" , Utils.Numeric.ToSQLFormat( Convert.ToDouble( Change.UnitPrice.Value ), 2 ) ) & ",	
				PresetIsIgnored = " & If(Change.IsIgnored Is Nothing,"NULL" , If( Change.IsIgnored.Value, 1, 0 ).ToString( ) ) & ",	
				PresetNote = " & If(Change.Note IsNot Nothing, dbComm.AddParameter("@PresetNote", SqlDbType.NVarChar, Change.Note) & "", "NULL") & "	
	WHERE		InventoryID = " & Change.InventoryID & " 
			AND	ProductGroupID = " & Change.ProductGroupID & "	"
				End If
				dbComm.ExecuteNonQuery()
			Catch ex as exception
				Logger.LogEx( ex, System.Reflection.MethodBase.GetCurrentMethod() )
			End Try
		End Using
	End Sub

	''' <summary>
	''' Wraps the single change in a list so that both overloads build the batch the same way.
	''' </summary>
	Public Shared Sub ApplyPresetChanges( Change As PresetChange )
		ApplyPresetChanges( New List(Of PresetChange) From {Change} )
	End Sub

	''' <summary>
	''' Concatenates every change's GetUpdateString into one command and executes them together. An
	''' exception anywhere in the batch is only logged.
	''' </summary>
	Public Shared Sub ApplyPresetChanges( Changes as List( of PresetChange ) )
		Using dbComm as new SQLCommand()
			Try
				For Each Change As PresetChange In Changes
					dbComm.CommandText &= " " & Change.GetUpdateString()
				Next
				' 1800 seconds, i.e. 30 minutes, allowing large batches to finish without hitting
				' the timeout.
				dbComm.CommandTimeout = 1800
				dbComm.ExecuteNonQuery()
			Catch ex as exception
				Logger.LogEx( ex, System.Reflection.MethodBase.GetCurrentMethod() )
			End Try
		End Using
	End Sub

	''' <summary>
	''' Builds, without writing anything, one proposed PresetChange per product group according to
	''' ChangeType. ProductGroupIDsWithItemID maps each group ID to the ID stored as the change's
	''' ProtocolItemID. The result is keyed by group ID, and a ChangeType not handled below yields
	''' an empty list.
	''' </summary>
	Public Shared Function CountInformationsToChange( InventoryID as integer, ProductGroupIDsWithItemID As SortedList(Of Integer, Integer), ChangeType As PresetChangeType, PresetNote As string, PresetSupplierID As Integer? ) as SortedList(Of Integer, PresetChange)
		Using dbComm as new SQLCommand()
			Try
				' Returns an empty result when the inventory ID is not positive but groups were
				' given.
				If InventoryID <= 0 And ProductGroupIDsWithItemID.Count > 0 Then Return New SortedList(Of Integer, PresetChange)
				Dim ProductGroupIDsWithPresetChange As New SortedList(Of Integer, PresetChange)
				Dim sqlComm As String = " "
				Select Case ChangeType
					' Uses the price-list price of every active level-2 product under the
					' requested groups. The price is converted into the own currency, and the
					' cheapest positive one per group is kept together with its supplier.
					Case PresetChangeType.CheapestSupplierAndPricelistPrice
						Dim PricelistValues As New SortedList(Of Integer, Double)
						Dim SuppliersPricelist As New SortedList(Of Integer, Integer)
						' ISNULL maps products without a supplier to SupplierID -1. That value is
						' then used for the price-list lookups below.
						sqlComm = " 
	SELECT		SKLAD_Produkty.ID_Parent							ProductGroupID, 
				ISNULL(SKLAD_Produkty.ID_Dodavatel, -1)				SupplierID 
	FROM		SKLAD_Produkty						WITH (NOLOCK)  
	WHERE		SKLAD_Produkty.ID_Parent IN ( " & String.Join(",", ProductGroupIDsWithItemID.Keys) & " ) 
			AND	SKLAD_Produkty.ID_Level = 2 
			AND	SKLAD_Produkty.Archivace = 0 "
						dbComm.CommandText = sqlComm
						dbComm.CommandTimeout = 1800
						While dbComm.Read() = True
							Dim ProductGroupID As Integer = dbComm.Reader( "ProductGroupID" ).ToString().ToInt32( )
							Dim SupplierID As Integer = dbComm.Reader( "SupplierID" ).ToString().ToInt32( )
							Dim CenaCenikovaSuppl As Double = Partners.Suppliers.Supplier.Cenik.Cena( ProductGroupID, SupplierID )
							' Caches each supplier's price-list currency, so repeated suppliers do
							' not trigger another lookup.
							If SuppliersPricelist.ContainsKey( SupplierID ) = False Then SuppliersPricelist.Add( SupplierID, Partners.Suppliers.Supplier.IDCurrencyPriceList( SupplierID ) )
							' Caches the buy rate per currency, so suppliers sharing a currency
							' reuse one exchange-rate lookup.
							If PricelistValues.Containskey( SuppliersPricelist( SupplierID ) ) = False Then PricelistValues.Add(  SuppliersPricelist( SupplierID ), Culture.ExRates.ExchangeRate.GetExRate( NSCore.Culture.ExRates.ExRatePurposes.AveragePortSeasonalityDatabase, SuppliersPricelist( SupplierID ), -1 ).exRateBuy )
							' The RateDivide setting chooses the direction of the conversion. For
							' example, a price of 10 at a rate of 25 becomes 0.4 when dividing and
							' 250 when multiplying.
							Dim ConvPriceSupplInOwn As Double = If( Config.Configuration(Of Config.[Global].Currencies.ExchangeRate).O( ).RateDivide = True, CenaCenikovaSuppl / PricelistValues( SuppliersPricelist( SupplierID ) ), CenaCenikovaSuppl * PricelistValues( SuppliersPricelist( SupplierID ) ) )
							If ProductGroupID > 0 Then
								If ProductGroupIDsWithPresetChange.ContainsKey( ProductGroupID ) = True Then
									Dim change As PresetChange = ProductGroupIDsWithPresetChange( ProductGroupID )
									' Keeps the lower positive price, and a later equal price does
									' not replace the first. Rows priced 12, 9 and 0 for one group
									' end as the 9 supplier.
									If ( change.UnitPrice Is Nothing OrElse ConvPriceSupplInOwn < Convert.ToDouble( change.UnitPrice ) ) AndAlso ConvPriceSupplInOwn > 0 Then
										change.ChangeValues( SupplierID, ConvPriceSupplInOwn, Nothing, Nothing )
									End If
								Else
									' A group whose first row has no positive price still gets an
									' entry with all values Nothing. A later row with a positive
									' price then fills it, because UnitPrice is Nothing.
									If ConvPriceSupplInOwn > 0 then
										ProductGroupIDsWithPresetChange.Add( ProductGroupID, New PresetChange( InventoryID, ProductGroupID, ProductGroupIDsWithItemID( ProductGroupID ), SupplierID, ConvPriceSupplInOwn, Nothing, Nothing ) )
									Else
										ProductGroupIDsWithPresetChange.Add( ProductGroupID, New PresetChange( InventoryID, ProductGroupID, ProductGroupIDsWithItemID( ProductGroupID ), Nothing, Nothing, Nothing, Nothing ) )
									End If
								End If
							End If
						End While
					' Same cheapest-supplier search, but it uses each product's own purchase
					' price. SQL already drops products with price 0 or less, so groups without
					' any priced product get no entry at all.
					Case PresetChangeType.CheapestSupplierAndCurrentPurchasePrice
						sqlComm = " 
	SELECT		SKLAD_Produkty.ID_Parent			ProductGroupID, 
				SKLAD_Produkty.ID_Dodavatel			SupplierID, 
				SKLAD_Produkty.Cena_Nakupni			Cena_Nakupni
	FROM		SKLAD_Produkty						WITH (NOLOCK)  
	WHERE		SKLAD_Produkty.ID_Parent IN ( " & String.Join(",", ProductGroupIDsWithItemID.Keys) & " ) 
			AND	SKLAD_Produkty.ID_Level = 2 
			AND	SKLAD_Produkty.Archivace = 0 
			AND SKLAD_Produkty.Cena_Nakupni > 0 "
						dbComm.CommandText = sqlComm
						dbComm.CommandTimeout = 1800
						While dbComm.Read() = True
							Dim ProductGroupID As Integer = dbComm.Reader( "ProductGroupID" ).ToString().ToInt32( )
							Dim SupplierID As Integer = dbComm.Reader( "SupplierID" ).ToString().ToInt32( )
							Dim CenaNakup As Double = dbComm.Reader( "Cena_Nakupni" ).ToString().ToDouble( )
							If ProductGroupID > 0 And CenaNakup > 0 Then
								If ProductGroupIDsWithPresetChange.ContainsKey( ProductGroupID ) = True Then
									Dim change As PresetChange = ProductGroupIDsWithPresetChange( ProductGroupID )
									' Strict less-than: on a tie the supplier met first stays.
									If change.UnitPrice Is Nothing OrElse CenaNakup < Convert.ToDouble( change.UnitPrice )
										change.ChangeValues( SupplierID, CenaNakup, Nothing, Nothing )
									End If
								Else
									ProductGroupIDsWithPresetChange.Add( ProductGroupID, New PresetChange( InventoryID, ProductGroupID, ProductGroupIDsWithItemID( ProductGroupID ), SupplierID, CenaNakup, Nothing, Nothing ) )
								End If
							End If
						End While
					' Assigns the configured primary supplier to every group. The price is the
					' FIFO average on the inventory's warehouse, or the cheapest positive purchase
					' price when no FIFO quantity exists there.
					Case PresetChangeType.MainSupplierAndAverageStockPrice
						Dim SupplierID As Integer = Config.Configuration(Of Config.[Global].Products.General).O( ).IDDodavatelPrimarni
						' This query selects the group rows themselves (SKLAD_Produkty.ID). The
						' stock sums join on ID_Parent for the warehouse read from
						' INVENTURA_Dynamic_Inventory. For example, a FIFO value of 500 over 20
						' units gives 25, while a FIFO quantity of 0 falls back to MinNC, and then
						' to 0 if no product has a positive price.
						sqlComm = " 
	SELECT		SKLAD_Produkty.ID														ProductGroupID, 
				CASE WHEN isnull(SKLAD_Karty_Summary.MJ_FIFO_Summary, 0) = 0	
					 THEN isnull(NC.MinNC, 0) 
					 ELSE isnull(SKLAD_Karty_Summary.FIFO_Hodnota_Summary, 0) / isnull(SKLAD_Karty_Summary.MJ_FIFO_Summary, 0) 
				END																UnitPrice 
	FROM		SKLAD_Produkty		WITH (NOLOCK) 
	LEFT JOIN	(	SELECT		SKLAD_Produkty.ID_Parent, 
								SKLAD_Karty.ID_Sklad, 
								Sum(isnull(SKLAD_Karty.MJ_FIFO, 0))			MJ_FIFO_Summary, 
								Sum(isnull(SKLAD_Karty.FIFO_Hodnota, 0))	FIFO_Hodnota_Summary, 
								Sum(isnull(SKLAD_Karty.MJ_Rezervace, 0))	MJ_Rezervace_Summary 
					FROM		SKLAD_Produkty		WITH (NOLOCK) 
					LEFT JOIN	SKLAD_Karty			WITH (NOLOCK) ON SKLAD_Karty.ID_Produkt = SKLAD_Produkty.ID 
					WHERE		SKLAD_Produkty.ID_Level = 2 
					GROUP BY	SKLAD_Produkty.ID_Parent, 
								SKLAD_Karty.ID_Sklad 
				) SKLAD_Karty_Summary ON SKLAD_Karty_Summary.ID_Parent = SKLAD_Produkty.ID 
									 AND SKLAD_Karty_Summary.ID_Sklad = ( SELECT WarehouseID FROM INVENTURA_Dynamic_Inventory with (nolock) WHERE ID = " & InventoryID & ") 
	LEFT JOIN	(	SELECT		SKLAD_Produkty.ID_Parent			ProductGroupID, 
								Min(SKLAD_Produkty.Cena_Nakupni)	minNC, 
								Avg(SKLAD_Produkty.Cena_Nakupni)	avgNC, 
								Max(SKLAD_Produkty.Cena_Nakupni)	maxNC 
					FROM		SKLAD_Produkty		WITH (NOLOCK) 
					WHERE		SKLAD_Produkty.Cena_Nakupni > 0 
					GROUP BY	ID_Parent 
				) NC ON NC.ProductGroupID = SKLAD_Produkty.ID 
	WHERE		SKLAD_Produkty.ID IN ( " & String.Join(",", ProductGroupIDsWithItemID.Keys) & " ) "
						dbComm.CommandText = sqlComm
						dbComm.CommandTimeout = 1800
						While dbComm.Read() = True
							Dim ProductGroupID As Integer = dbComm.Reader( "ProductGroupID" ).ToString().ToInt32( )
							' Only the first row per group is used. The price is taken as
							' computed, even when it is 0.
							If ProductGroupID > 0 And Not ProductGroupIDsWithPresetChange.ContainsKey( ProductGroupID ) Then
								ProductGroupIDsWithPresetChange.Add( ProductGroupID, New PresetChange( InventoryID, ProductGroupID, ProductGroupIDsWithItemID( ProductGroupID ), SupplierID, dbComm.Reader( "UnitPrice" ).ToString().ToDouble( ), Nothing, Nothing ) )
							End If
						End While
					' Sets the primary supplier on every requested group and leaves the price
					' Nothing, so it is written as NULL if the change is saved.
					Case PresetChangeType.MainSupplierWithoutPriceChange
						Dim SupplierID As Integer = Config.Configuration(Of Config.[Global].Products.General).O( ).IDDodavatelPrimarni
						For Each ProductGroupID As Integer In ProductGroupIDsWithItemID.Keys
							If Not ProductGroupIDsWithPresetChange.ContainsKey( ProductGroupID ) Then
								ProductGroupIDsWithPresetChange.Add( ProductGroupID, New PresetChange( InventoryID, ProductGroupID, ProductGroupIDsWithItemID( ProductGroupID ), SupplierID, Nothing, Nothing, Nothing ) )
							End If
						Next
					' Marks every requested group as ignored. Passed to SavePresetItem, such a
					' change deletes the row.
					Case PresetChangeType.SetIsIgnored
						For Each ProductGroupID As Integer In ProductGroupIDsWithItemID.Keys
							If Not ProductGroupIDsWithPresetChange.ContainsKey( ProductGroupID ) Then
								ProductGroupIDsWithPresetChange.Add( ProductGroupID, New PresetChange( InventoryID, ProductGroupID, ProductGroupIDsWithItemID( ProductGroupID ), Nothing, Nothing, True, Nothing ) )
							End If
						Next
					' Gives every requested group the same note, including Nothing if no note was
					' passed.
					Case PresetChangeType.SetNote
						For Each ProductGroupID As Integer In ProductGroupIDsWithItemID.Keys
							If Not ProductGroupIDsWithPresetChange.ContainsKey( ProductGroupID ) Then
								ProductGroupIDsWithPresetChange.Add( ProductGroupID, New PresetChange( InventoryID, ProductGroupID, ProductGroupIDsWithItemID( ProductGroupID ), Nothing, Nothing, Nothing, PresetNote ) )
							End If
						Next
					' Restricted to products of the one supplier passed in. Without that supplier,
					' nothing is queried and the result stays empty.
					Case PresetChangeType.SetOneSupplierAndCurrentPurchasePrice
						If PresetSupplierID IsNot Nothing Then
							sqlComm = " 
	SELECT		SKLAD_Produkty.ID_Parent			ProductGroupID, 
				SKLAD_Produkty.ID_Dodavatel			SupplierID, 
				SKLAD_Produkty.Cena_Nakupni			Cena_Nakupni
	FROM		SKLAD_Produkty						WITH (NOLOCK)  
	WHERE		SKLAD_Produkty.ID_Parent IN ( " & String.Join(",", ProductGroupIDsWithItemID.Keys) & " ) 
			AND	SKLAD_Produkty.ID_Level = 2 
			AND	SKLAD_Produkty.ID_Dodavatel = " & If( PresetSupplierID IsNot Nothing, PresetSupplierID.ToString( ), Nothing ) & " "
							dbComm.CommandText = sqlComm
							dbComm.CommandTimeout = 1800
							While dbComm.Read() = True
								Dim ProductGroupID As Integer = dbComm.Reader( "ProductGroupID" ).ToString().ToInt32( )
								Dim SupplierID As Integer = dbComm.Reader( "SupplierID" ).ToString().ToInt32( )
								Dim CenaNakup As Double = dbComm.Reader( "Cena_Nakupni" ).ToString().ToDouble( )
								If ProductGroupID > 0 And CenaNakup > 0 Then
									' The first product of the supplier with a positive price
									' wins, not the cheapest, because later rows for the same
									' group are skipped.
									If Not ProductGroupIDsWithPresetChange.ContainsKey( ProductGroupID ) Then
										ProductGroupIDsWithPresetChange.Add( ProductGroupID, New PresetChange( InventoryID, ProductGroupID, ProductGroupIDsWithItemID( ProductGroupID ), SupplierID, CenaNakup, Nothing, Nothing ) )
									End If
								End If
							End While
						End If
					' Like the previous case, but the price comes from the group's own
					' Cena_Nakupni via the self-join, so all products in a group share one price.
					Case PresetChangeType.SetOneSupplierAndRefferencePrice
						If PresetSupplierID IsNot Nothing Then
							sqlComm = " 
	SELECT		Product.ID_Parent				ProductGroupID, 
				Product.ID_Dodavatel			SupplierID, 
				ProductGroup.Cena_Nakupni		Cena_Nakupni
	FROM		SKLAD_Produkty		Product				WITH (NOLOCK)  
	LEFT JOIN	SKLAD_Produkty		ProductGroup		WITH (NOLOCK)	ON	ProductGroup.ID = Product.ID_Parent  
	WHERE		Product.ID_Parent IN ( " & String.Join(",", ProductGroupIDsWithItemID.Keys) & " ) 
			AND	Product.ID_Level = 2 
			AND	Product.ID_Dodavatel = " & If( PresetSupplierID IsNot Nothing, PresetSupplierID.ToString( ), Nothing ) & " "
							dbComm.CommandText = sqlComm
							dbComm.CommandTimeout = 1800
							While dbComm.Read() = True
								Dim ProductGroupID As Integer = dbComm.Reader( "ProductGroupID" ).ToString().ToInt32( )
								Dim SupplierID As Integer = dbComm.Reader( "SupplierID" ).ToString().ToInt32( )
								Dim CenaNakup As Double = dbComm.Reader( "Cena_Nakupni" ).ToString().ToDouble( )
								' Groups whose own purchase price is not positive are left out of
								' the result.
								If ProductGroupID > 0 And CenaNakup > 0 Then
									If Not ProductGroupIDsWithPresetChange.ContainsKey( ProductGroupID ) Then
										ProductGroupIDsWithPresetChange.Add( ProductGroupID, New PresetChange( InventoryID, ProductGroupID, ProductGroupIDsWithItemID( ProductGroupID ), SupplierID, CenaNakup, Nothing, Nothing ) )
									End If
								End If
							End While
						End If
				End Select
				' Keys are the group IDs from the rows read, and each is looked up in
				' ProductGroupIDsWithItemID. A key missing there throws, which lands in the Catch
				' below.
				Return ProductGroupIDsWithPresetChange
			Catch ex as exception
				' Any failure, including partial processing, discards all changes collected so far
				' and returns an empty list.
				Logger.LogEx( ex, System.Reflection.MethodBase.GetCurrentMethod() )
				Return New SortedList(Of Integer, PresetChange)
			End Try
		End Using
	End Function

End Class
End Namespace
