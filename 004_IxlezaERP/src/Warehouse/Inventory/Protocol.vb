' Shared database helpers for inventory correction protocols, which come in two kinds: position
' corrections and physical corrections. Each kind has its own link column on the inventory and
' order tables and its own link column on order items. The helpers create a protocol and link it,
' rename it, count its items, delete it when it has no items and stamp it as applied. They also
' build, but do not run, the SQL that fills protocol item rows. Most helpers log errors and return
' -1, False or nothing; the item builders log and rethrow.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Warehouse.Inventory
	Public Class Protocol

		''' <summary>
		''' Returns the new protocol ID, or -1 when AddRow gives no positive ID or the SQL fails.
		''' The empty row added by AddRow stays even if the update batch fails.
		''' </summary>
		Public Shared Function CreateProtocol(Type As ProtocolType, InventoryID As Integer, Note As String) As Integer
			Using Command As New SQLCommand
				Try
					' Any type other than PhysicalCorrections keeps this position-corrections
					' column.
					Dim ProtocolColumn As String = "PositionCorrectionsProtocolID"
					Select Case Type
						Case ProtocolType.PositionCorrections
							ProtocolColumn = "PositionCorrectionsProtocolID"
						Case ProtocolType.PhysicalCorrections
							ProtocolColumn = "PhysicalCorrectionsProtocolID"
					End Select

					Dim ProtocolID As Integer = Database.Table.AddRow("INVENTURA_Dynamic_Protocol")
					If ProtocolID > 0 Then
						' Selects every order of the inventory, so all of them are linked to the
						' new protocol.
						Dim SelectCorrectedOrderIDs As String = " SELECT ID FROM INVENTURA_Dynamic_Order with (nolock) WHERE InventoryID = " & InventoryID & " "
						Command.CommandText = " 
	UPDATE		INVENTURA_Dynamic_Protocol 
	SET			Name = 'Protocol " & ProtocolID & "', 
				Type = " & Type & ", 
				CreatedDate = GETDATE(), 
				CreatedUserID = " & Session.Info.User.ID & ", 
				Note = '" & SQLClient.Utils.Strings.CorrectSQLString(Note) & "' 
	WHERE		ID = " & ProtocolID & " 
	 
	UPDATE		INVENTURA_Dynamic_Inventory 
	SET			" & ProtocolColumn & " = " & ProtocolID & " 
	WHERE		ID = " & InventoryID & " 
	 
	UPDATE		INVENTURA_Dynamic_Order 
	SET			" & ProtocolColumn & " = " & ProtocolID & " 
	WHERE		ID IN (" & SelectCorrectedOrderIDs & ") "
						' One batch names the protocol, then sets the chosen column on the
						' inventory and on its orders; it gets a long timeout.
						Command.CommandTimeout = 1800
						Command.ExecuteNonQuery()
						Return ProtocolID

					Else
						Return -1
					End If
				Catch ex As Exception
					Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return -1
				End Try
			End Using

		End Function

		''' <summary>
		''' IDs of zero or less are ignored, and errors are only logged, so the caller is not told
		''' of a failure.
		''' </summary>
		Public Shared Sub UpdateProtocol(ProtocolID As Integer, Name As String, Note As String)
			Using Command As New SQLCommand
				Try
					If ProtocolID > 0 Then
						Command.CommandText = " 
	UPDATE		INVENTURA_Dynamic_Protocol 
	SET			Name = '" & SQLClient.Utils.Strings.CorrectSQLString(Name, 50) & "', 
				Note = '" & SQLClient.Utils.Strings.CorrectSQLString(Note, 250) & "' 
	WHERE		ID = " & ProtocolID & " "
						Command.ExecuteNonQuery()
					End If
				Catch ex As Exception
					Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
		End Sub

		''' <summary>
		''' Returns -1 both for a non-positive ID and on error; zero means the protocol exists as an
		''' ID but has no items.
		''' </summary>
		Public Shared Function GetNumberOfItems(ProtocolID As Integer) As Integer
			Using Command As New SQLCommand
				Try
					If ProtocolID > 0 Then
						Command.CommandText = " 
	SELECT		COUNT(ID) 
	FROM		INVENTURA_Dynamic_Protocol_Item		with (nolock) 
	WHERE		ProtocolID = " & ProtocolID & " "
						Return Command.ScalarInt32()
					Else
						Return -1
					End If
				Catch ex As Exception
					Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return -1
				End Try
			End Using
		End Function

		''' <summary>
		''' The inventory link is always reset to -1, but the protocol row is deleted only when no
		''' item refers to it. True is returned in both cases, as long as the SQL runs.
		''' </summary>
		Public Shared Function DeletePositionProtocol(InventoryID As Integer, ProtocolID As Integer) As Boolean
			Using Command As New SQLCommand
				Try
					If ProtocolID > 0 Then
						Command.CommandText = " 
	UPDATE INVENTURA_Dynamic_Inventory SET PositionCorrectionsProtocolID = -1 WHERE ID = " & InventoryID & " 
	 
	DELETE FROM INVENTURA_Dynamic_Protocol 
	WHERE		ID = " & ProtocolID & " 
			AND ID NOT IN (	SELECT		ProtocolID 
							FROM		INVENTURA_Dynamic_Protocol_Item		with (nolock) 
							WHERE		ProtocolID = " & ProtocolID & " 
							) 
	 "
						Command.CommandTimeout = 1800
						Command.ExecuteNonQuery()
						Return True
					Else
						Return False
					End If
				Catch ex As Exception
					Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return False
				End Try
			End Using
		End Function

		''' <summary>
		''' Same as DeletePositionProtocol, but it resets the physical-corrections link.
		''' </summary>
		Public Shared Function DeletePhysicalProtocol(InventoryID As Integer, ProtocolID As Integer) As Boolean
			Using Command As New SQLCommand
				Try
					If ProtocolID > 0 Then
						Command.CommandText = " 
	UPDATE INVENTURA_Dynamic_Inventory SET PhysicalCorrectionsProtocolID = -1 WHERE ID = " & InventoryID & " 
	 
	DELETE FROM INVENTURA_Dynamic_Protocol 
	WHERE		ID = " & ProtocolID & " 
			AND ID NOT IN (	SELECT		ProtocolID 
							FROM		INVENTURA_Dynamic_Protocol_Item		with (nolock) 
							WHERE		ProtocolID = " & ProtocolID & " 
							) 
	 "
						Command.CommandTimeout = 1800
						Command.ExecuteNonQuery()
						Return True
					Else
						Return False
					End If
				Catch ex As Exception
					Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return False
				End Try
			End Using
		End Function

		''' <summary>
		''' Overwrites any earlier applied date and user, since it does no check.
		''' </summary>
		Public Shared Sub SetProtocolApplied(ProtocolID As Integer)
			Using Command As New SQLCommand
				Try
					If ProtocolID > 0 Then
						Command.CommandText = " 
	UPDATE		INVENTURA_Dynamic_Protocol 
	SET			AppliedDate = GETDATE(), 
				AppliedUserID = " & Session.Info.User.ID & " 
	WHERE		ID = " & ProtocolID & " "
						Command.ExecuteNonQuery()
					End If
				Catch ex As Exception
					Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				End Try
			End Using
		End Sub

		''' <summary>
		''' AddRow inserts the item row right away, but it is filled only when the caller runs the
		''' returned SQL. A failure is logged and thrown on, so that no line is left out unseen.
		''' </summary>
		Public Shared Function CreatePositionProtocolItemSQLQuery(ProtocolID As Integer, PositionProtocolItem As PositionProtocolItem) As String
			Try
				Dim Query As String = ""
				' Each call inserts a new row at once, even if the returned SQL is never run.
				Dim ProtocolItemID As Integer = Database.Table.AddRow("INVENTURA_Dynamic_Protocol_Item")
				Query &= " 
	UPDATE		INVENTURA_Dynamic_Protocol_Item 
	SET			ProtocolID = " & ProtocolID & ", 
				LocationID = " & PositionProtocolItem.LocationID & ", 
				ProductGroupID = " & PositionProtocolItem.ProductGroupID & ", 
				QuantityBefore = " & SQLClient.Utils.Numeric.ToSQLFormat(PositionProtocolItem.QuantityInPosition) & ", 
				QuantityAfter = " & SQLClient.Utils.Numeric.ToSQLFormat(PositionProtocolItem.QuantityChecked) & ", 
				QuantityDifference = " & SQLClient.Utils.Numeric.ToSQLFormat(PositionProtocolItem.QuantityDifference) & " 
	WHERE		ID = " & ProtocolItemID & " 
	 "
				' Links every order item behind this line to the new protocol item through the
				' position-corrections column.
				For Each ItemID In PositionProtocolItem.ItemIDs
					Query &= " 
	UPDATE		INVENTURA_Dynamic_Order_Item 
	SET			PositionCorrectionsProtocolItemID = " & ProtocolItemID & " 
	WHERE		ID = " & ItemID & " 
	 "
				Next
				Return Query

			Catch ex As Exception
				Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				Throw
			End Try
		End Function

		''' <summary>
		''' AddRow inserts the item row right away, but it is filled only when the caller runs the
		''' returned SQL. A failure is logged and thrown on, so that no line is left out unseen.
		''' </summary>
		Public Shared Function CreatePhysicalProtocolItemSQLQuery(ProtocolID As Integer, PhysicalProtocolItem As PhysicalProtocolItem) As String
			Try
				Dim Query As String = ""
				' Unlike the position version, this fills SupplierID and UnitPrice and has no
				' LocationID.
				Dim ProtocolItemID As Integer = Database.Table.AddRow("INVENTURA_Dynamic_Protocol_Item")
				Query &= " 
	UPDATE		INVENTURA_Dynamic_Protocol_Item 
	SET			ProtocolID = " & ProtocolID & ", 
				ProductGroupID = " & PhysicalProtocolItem.ProductGroupID & ", 
				SupplierID = " & PhysicalProtocolItem.SupplierID & ", 
				UnitPrice = " & SQLClient.Utils.Numeric.ToSQLFormat(PhysicalProtocolItem.UnitPrice) & ", 
				QuantityBefore = " & SQLClient.Utils.Numeric.ToSQLFormat(PhysicalProtocolItem.QuantityInStock) & ", 
				QuantityAfter = " & SQLClient.Utils.Numeric.ToSQLFormat(PhysicalProtocolItem.QuantityChecked) & ", 
				QuantityDifference = " & SQLClient.Utils.Numeric.ToSQLFormat(PhysicalProtocolItem.QuantityDifference) & " 
	WHERE		ID = " & ProtocolItemID & " 
	 "
				' Links the order items through the physical-corrections column.
				For Each ItemID In PhysicalProtocolItem.ItemIDs
					Query &= " 
	UPDATE		INVENTURA_Dynamic_Order_Item 
	SET			PhysicalCorrectionsProtocolItemID = " & ProtocolItemID & " 
	WHERE		ID = " & ItemID & " 
	 "
				Next
				Return Query

			Catch ex As Exception
				Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
				Throw
			End Try
		End Function

		''' <summary>
		''' Counts items with a positive QuantityDifference and a UnitPrice of zero or less. It does
		''' not check the ID and returns -1 on error.
		''' </summary>
		Public Shared Function GetNumberOfItemsToWriteOnWithNoPrice(ProtocolID As Integer) As Integer
			Using Command As New SQLCommand
				Try
					Command.CommandText = " 
	SELECT		COUNT(*) 
	FROM		INVENTURA_Dynamic_Protocol_Item			with (nolock) 
	WHERE		ProtocolID = " & ProtocolID & " 
			AND QuantityDifference > 0 
			AND UnitPrice <= 0 "
					Return Command.ScalarInt32()
				Catch ex As Exception
					Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
					Return -1
				End Try
			End Using
		End Function

	End Class
End Namespace
