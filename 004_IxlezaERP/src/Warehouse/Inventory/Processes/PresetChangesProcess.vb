' Computes preset changes for inventory protocol items in the background and then writes them. Run
' stores the inventory ID, the map of product group to item, the change type, the note and the
' supplier, and then starts the worker. Process first asks Preset.CountInformationsToChange for
' changes in batches of 50 pairs and merges the results into one keyed list. It then passes that
' list to Preset.ApplyPresetChanges in batches of 50. Errors are logged and end the run.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia

Namespace Warehouse.Inventory.Processes
	Public Class PresetChangesProcess
		Inherits Processing.AsyncWorker


#	Region "Parametry procesu"


		Private InventoryID As Integer = -1

		''' <summary>
		''' Keys are product group IDs and values are protocol item IDs. Run replaces this field
		''' with the caller's list reference.
		''' </summary>
		Private ProductGroupIDsWithItemID As New SortedList(Of Integer, Integer)
		Public ReadOnly Property ProductGroupIDs() As List(Of Integer)
			Get
				' SortedList keeps Keys and Values in the same key order, so this list and
				' ProtocolItemIDs line up index by index.
				Return (From Item In ProductGroupIDsWithItemID.Keys).ToList
			End Get
		End Property
		Public ReadOnly Property ProtocolItemIDs() As List(Of Integer)
			Get
				Return (From Item In ProductGroupIDsWithItemID.Values).ToList
			End Get
		End Property

		''' <summary>
		''' Public, but Run overwrites it with its argument.
		''' </summary>
		Public Property ChangeType As PresetChangeType = PresetChangeType.None

		Private PresetNote As String = Nothing
		Private PresetSupplierID As Integer? = Nothing


#	End Region


		Public Sub New()
			MyBase.New(True, "Zápis změn k položkám protokolu", False, Ixleza.ERP.Processing.PerformanceImpact.mid)
		End Sub

		Public Sub Run(
			InventoryID As Integer,
			ProductGroupIDsWithItemID As System.Collections.Generic.SortedList(Of Integer, Integer),
			ChangeType As PresetChangeType,
			PresetNote As String,
			PresetSupplierID As Integer?)

			Me.InventoryID = InventoryID
			Me.ProductGroupIDsWithItemID = ProductGroupIDsWithItemID
			Me.ChangeType = ChangeType
			Me.PresetNote = PresetNote
			Me.PresetSupplierID = PresetSupplierID

			RunAsync()
		End Sub

		Protected Overrides Sub Process()
			Try
				ReportProgress(2, 0, "Výpočet informací k položkám protokolu", ProductGroupIDsWithItemID.Count, 0, "")
				' Holds up to 50 pairs at a time. For example, 120 pairs are sent as batches of
				' 50, 50 and then a remainder of 20 after the loop.
				Dim productGroupIDsWithItemIDCopy As New SortedList(Of Integer, Integer)
				Dim informationsToChange, informationsToChangeFull As New SortedList(Of Integer, PresetChange)
				Dim changesToApply As New List(Of PresetChange)

				Dim counter As Integer = 0
				For Each item In ProductGroupIDsWithItemID
					productGroupIDsWithItemIDCopy.Add(item.Key, item.Value)
					counter += 1
					If productGroupIDsWithItemIDCopy.Count = 50 Then
						informationsToChange = Preset.CountInformationsToChange(InventoryID, productGroupIDsWithItemIDCopy, ChangeType, PresetNote, PresetSupplierID)
						For Each info In informationsToChange
							' If a key comes back from more than one batch, the first change is
							' kept.
							If Not informationsToChangeFull.ContainsKey(info.Key) Then
								informationsToChangeFull.Add(info.Key, info.Value)
							End If
						Next
						ReportProgress(2, 1, "Výpočet informací k položkám protokolu", ProductGroupIDsWithItemID.Count, counter, "")
						productGroupIDsWithItemIDCopy.Clear()
					End If
				Next
				' Sends the final partial batch, which the loop above never reaches.
				If productGroupIDsWithItemIDCopy.Count > 0 Then
					informationsToChange = Preset.CountInformationsToChange(InventoryID, productGroupIDsWithItemIDCopy, ChangeType, PresetNote, PresetSupplierID)
					For Each info In informationsToChange
						If Not informationsToChangeFull.ContainsKey(info.Key) Then
							informationsToChangeFull.Add(info.Key, info.Value)
						End If
					Next
					ReportProgress(2, 1, "Výpočet informací k položkám protokolu", ProductGroupIDsWithItemID.Count, counter, "")
					productGroupIDsWithItemIDCopy.Clear()
				End If

				' From here the counter counts changes written, not input pairs.
				counter = 0
				For Each change In informationsToChangeFull
					changesToApply.Add(change.Value)
					counter += 1
					If changesToApply.Count = 50 Then
						Preset.ApplyPresetChanges(changesToApply)
						ReportProgress(2, 1, "Zápis změn k položkám protokolu", ProductGroupIDsWithItemID.Count, counter, "")
						' Each batch gets a new list, so the list already passed on is not
						' emptied.
						changesToApply = New List(Of PresetChange)
					End If
				Next
				' Writes the last partial batch of changes.
				If changesToApply.Count > 0 Then
					Preset.ApplyPresetChanges(changesToApply)
					ReportProgress(2, 1, "Zápis změn k položkám protokolu", ProductGroupIDsWithItemID.Count, counter, "")
				End If

				ReportProgress(2, 2, "Hotovo", 0, 0, "")
			Catch ex As Exception
				' A failure stops the run, and batches already applied stay applied.
				Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
			End Try
		End Sub

	End Class

End Namespace
