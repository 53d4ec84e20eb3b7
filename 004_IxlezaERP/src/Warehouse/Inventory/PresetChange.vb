' Builds one SQL statement that records a pending change either to an inventory preset row or to a
' protocol item. ChangeValues and ResetValues edit the nullable fields, where Nothing means the
' column is left alone. GetUpdateString turns the fields that are set into text. A positive
' ProtocolItemID sends the change to the protocol item table as an UPDATE or DELETE. Otherwise it
' becomes an insert-or-update on the preset row keyed by InventoryID and ProductGroupID. The
' statement is returned, not run.
Imports Ixleza.ElvaLia.SQLClient.Utils

Namespace Warehouse.Inventory

	Public Class PresetChange
		''' <summary>
		''' With ProtocolItemID left at -1, or at any value of 0 or less, GetUpdateString builds
		''' preset SQL instead of protocol SQL.
		''' </summary>
		Public Property InventoryID As Integer = -1
		Public Property ProductGroupID As Integer = -1
		Public Property ProtocolItemID As Integer = -1
		Public Property SupplierID As Integer? = Nothing
		Public Property UnitPrice As Decimal? = Nothing
		Public Property IsIgnored As Boolean? = Nothing
		Public Property Note As String = Nothing


		Public Sub New(ByVal InventoryID As Integer,
					   ByVal ProductGroupID As Integer,
					   ByVal ProtocolItemID As Integer,
					   ByVal SupplierID As Integer?,
					   ByVal UnitPrice As Decimal?,
					   ByVal IsIgnored As Boolean?,
					   ByVal Note As String
					  )
			Me.InventoryID = InventoryID
			Me.ProductGroupID = ProductGroupID
			Me.ProtocolItemID = ProtocolItemID
			Me.ChangeValues(SupplierID, UnitPrice, IsIgnored, Note)
		End Sub

		''' <summary>
		''' Only non-Nothing arguments overwrite, so a Nothing argument keeps the current value and
		''' cannot clear it; clearing is done through ResetValues.
		''' </summary>
		Public Sub ChangeValues(ByVal SupplierID As Integer?,
								ByVal UnitPrice As Decimal?,
								ByVal IsIgnored As Boolean?,
								ByVal Note As String
							   )
			If SupplierID IsNot Nothing Then
				Me.SupplierID = SupplierID
			End If
			If UnitPrice IsNot Nothing Then
				Me.UnitPrice = UnitPrice
			End If
			If IsIgnored IsNot Nothing Then
				Me.IsIgnored = IsIgnored
			End If
			If Note IsNot Nothing Then
				Me.Note = Note
			End If

		End Sub

		''' <summary>
		''' A field set back to Nothing is left out of the next generated statement rather than
		''' written as NULL.
		''' </summary>
		Public Sub ResetValues(ByVal ResetSupplierID As Boolean,
							   ByVal ResetUnitPrice As Boolean,
							   ByVal ResetIsIgnored As Boolean,
							   ByVal ResetNote As Boolean
							  )

			If ResetSupplierID Then
				Me.SupplierID = Nothing
			End If
			If ResetUnitPrice Then
				Me.UnitPrice = Nothing
			End If
			If ResetIsIgnored Then
				Me.IsIgnored = Nothing
			End If
			If ResetNote Then
				Me.Note = Nothing
			End If

		End Sub

		Public Function GetUpdateString() As String

			If Me.ProtocolItemID > 0 Then
				Return Me.GetUpdateStringForProtocol()
			Else
				Return Me.GetUpdateStringForPreset()
			End If

		End Function

		''' <summary>
		''' Note is not used on this path. A comma goes in front of a clause only when fields
		''' already has text, so SupplierID 5 plus a price give "SupplierID = 5 , UnitPrice = ...".
		''' </summary>
		Private Function GetUpdateStringForProtocol() As String

			Try
				Dim fields As String = ""

				If Me.SupplierID IsNot Nothing Then
					fields &= If(fields.Length > 0, ", ", "") & " SupplierID = " & CStr(Me.SupplierID) & " "
				End If
				If Me.UnitPrice IsNot Nothing Then
					fields &= If(fields.Length > 0, ", ", "") & " UnitPrice = " & Numeric.ToSQLFormat(Me.UnitPrice, 2) & " "
				End If

				If Me.IsIgnored IsNot Nothing Then
					' IsIgnored True returns a DELETE of the item and drops any SET clauses built
					' above; False falls through to the UPDATE.
					If Me.IsIgnored Then
						Return " 
 DELETE FROM INVENTURA_Dynamic_Protocol_Item WHERE ID = " & Me.ProtocolItemID & " "

					End If
				End If

				If fields.Trim.Length > 0 Then
					Return " 
	UPDATE INVENTURA_Dynamic_Protocol_Item SET " & fields & " WHERE ID = " & Me.ProtocolItemID & " "
				End If


				' An empty string means there is nothing to write, and it is also what any
				' exception yields.
				Return ""

			Catch ex As Exception
				Return ""
			End Try

		End Function


		Private Function GetUpdateStringForPreset() As String

			Try
				Dim fields As String = ""
				Dim fieldsForInsertInto As String = ""
				Dim fieldsValues As String = ""

				' Each field that is set adds a SET clause plus a comma-led column and value for
				' the insert lists. For example, with only UnitPrice set the columns are
				' (InventoryID, ProductGroupID , PresetUnitPrice).
				If Me.SupplierID IsNot Nothing Then
					fields &= If(fields.Length > 0, ", ", "") & " PresetSupplierID = " & CStr(Me.SupplierID) & " "
					fieldsForInsertInto &= ", PresetSupplierID"
					fieldsValues &= ", " & CStr(Me.SupplierID) & " "
				End If
				If Me.UnitPrice IsNot Nothing Then
					fields &= If(fields.Length > 0, ", ", "") & " PresetUnitPrice = " & Numeric.ToSQLFormat(Me.UnitPrice, 2) & " "
					fieldsForInsertInto &= ", PresetUnitPrice"
					fieldsValues &= ", " & Numeric.ToSQLFormat(Me.UnitPrice, 2) & " "
				End If
				If Me.IsIgnored IsNot Nothing Then
					fields &= If(fields.Length > 0, ", ", "") & " PresetIsIgnored = " & If(Me.IsIgnored, 1, 0) & " "
					fieldsForInsertInto &= ", PresetIsIgnored"
					fieldsValues &= ", " & If(Me.IsIgnored, 1, 0) & " "
				End If
				If Me.Note IsNot Nothing Then
					' The note goes through CorrectSQLString and is quoted; the other values are
					' bare numbers, with IsIgnored written as 1 or 0.
					fields &= If(fields.Length > 0, ", ", "") & " PresetNote = '" & Ixleza.ElvaLia.SQLClient.Utils.Strings.CorrectSQLString(Me.Note) & "' "
					fieldsForInsertInto &= ", PresetNote"
					fieldsValues &= ", '" & Ixleza.ElvaLia.SQLClient.Utils.Strings.CorrectSQLString(Me.Note) & "' "
				End If

				If fields.Trim.Length > 0 Then
					' The EXISTS check updates the row for this inventory and product group when
					' it is present and inserts it otherwise.
					Return " 
	IF EXISTS( SELECT * FROM INVENTURA_Dynamic_Inventory_PresetItem with (nolock) WHERE InventoryID = " & Me.InventoryID & " AND ProductGroupID = " & Me.ProductGroupID & ") 
		BEGIN 
			UPDATE INVENTURA_Dynamic_Inventory_PresetItem SET " & fields & " WHERE InventoryID = " & Me.InventoryID & " AND ProductGroupID = " & Me.ProductGroupID & " 
		END 
	ELSE 
		BEGIN 
			INSERT INTO INVENTURA_Dynamic_Inventory_PresetItem (InventoryID, ProductGroupID " & fieldsForInsertInto & ") 
			VALUES (" & Me.InventoryID & ", " & Me.ProductGroupID & fieldsValues & ") 
		END "

				End If

				Return ""

			Catch ex As Exception
				Return ""
			End Try

		End Function


	End Class

End Namespace
