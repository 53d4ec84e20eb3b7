' Runs in the background and links the free-text position of each inventory item to the
' warehouse's defined positions. Run copies its arguments into fields and then starts the worker,
' so Process reads only those fields. Process loads every position of the inventory's warehouse
' into a text-to-ID map. It then walks the inventory's items, cleans and splits each text, looks
' up each piece and stores the matches for that item through a ConvertorMatch. Errors are logged
' and end the run.
Imports Ixleza.ERP.Culture
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Warehouse.Inventory.Processes
	Public Class MatchingAutoMatchPositionsProcess
		Inherits Processing.AsyncWorker


#	Region "Parametry procesu"


		Private Inventory As DynamicInventory = Nothing
		Private IgnoredCharacters As String = ""
		Private Separator As String = ""
		''' <summary>
		''' When True, an item is stored only if every piece of its text is a known position; when
		''' False, the known pieces are stored even if others are unknown.
		''' </summary>
		Private OnlyIfAllPositionsFromTextMatches As Boolean = False


#	End Region


		Public Sub New()
			MyBase.New(True, Translation.Translator.TranslateObject("Automatické párování pozic v inventuře"), True, Ixleza.ERP.Processing.PerformanceImpact.mid)
		End Sub

		''' <summary>
		''' The fields must be set before RunAsync, because Process reads them on the worker.
		''' </summary>
		Public Sub Run(Inventory As DynamicInventory, IgnoredCharacters As String, Separator As String, OnlyIfAllPositionsFromTextMatches As Boolean)
			Me.Inventory = Inventory
			Me.IgnoredCharacters = IgnoredCharacters
			Me.Separator = Separator
			Me.OnlyIfAllPositionsFromTextMatches = OnlyIfAllPositionsFromTextMatches

			RunAsync()
		End Sub

		Protected Overrides Sub Process()
			Try
				Using Command As New SQLClient.SQLCommand

					Try
						ReportProgress(2, 0, "Vyčítání pozic", 1, 0, "")

						Dim SystemPositions As New SortedList(Of String, Integer)
						Command.CommandText = " 
	SELECT		v_LOCATIONS_PositionsWithPattern.ID, 
				v_LOCATIONS_PositionsWithPattern.Position 
	FROM		SKLAD_CIS_Pozice					with (nolock) 
	LEFT JOIN	v_LOCATIONS_PositionsWithPattern	with (nolock)	ON	v_LOCATIONS_PositionsWithPattern.ID = SKLAD_CIS_Pozice.ID 
	WHERE		SKLAD_CIS_Pozice.ID_Sklad = " & Inventory.WarehouseID & " "
						' If two positions share a text, the first ID read wins. A LEFT JOIN row
						' with no view match gives an empty Position key, but split pieces are
						' never empty, so that key is never looked up.
						While (Command.Read)
							If Not SystemPositions.ContainsKey(Command.Reader("Position").ToString) Then
								SystemPositions.Add(Command.Reader("Position").ToString, Command.Reader("ID").ToString.ToInt32)
							End If
						End While

						Dim IgnoredChars As Char() = IgnoredCharacters.ToCharArray
						Dim PositionText As String = ""
						Dim TextPositions As List(Of String) = Nothing
						Dim PositionsToMatchDomariovani As New SortedList(Of Integer, String)
						Dim NotExistSystemPositions As New List(Of String)
						' Wraps the same item selection as a derived table, so the progress total
						' matches the rows read below.
						Command.CommandText = "SELECT COUNT(*) FROM (" & Inventory.Convertor_GetSQLSelectItems(True).SelectionPart & ") DTBL "
						Dim Total As Integer = Command.ScalarInt32(0)
						Dim Counter As Integer = 0
						Command.CommandText = Inventory.Convertor_GetSQLSelectItems(True).SelectionPart
						While Command.Read
							' Both collections are reused for each item and must be emptied so
							' results don't carry over between rows.
							PositionsToMatchDomariovani.Clear()
							NotExistSystemPositions.Clear()
							PositionText = Command.Reader("PositionText").ToString.Trim
							ReportProgress(2, 1, "Párování pozic", Total, Counter, PositionText)
							' Characters are removed before splitting. With IgnoredCharacters "-"
							' and Separator ";", the text "A-01;B-02" becomes "A01;B02" and then
							' the pieces "A01" and "B02".
							For ic As Integer = 0 To IgnoredChars.Length - 1
								PositionText = PositionText.Replace(IgnoredChars(ic), "")
							Next
							TextPositions = PositionText.NxSplit(Separator, StringSplitOptions.RemoveEmptyEntries).ToList

							For Each SelectedPositionText In TextPositions
								If SystemPositions.ContainsKey(SelectedPositionText) Then
									Dim ConvertorPosition As New DynamicInventory.ConvertorPosition(SystemPositions(SelectedPositionText), SelectedPositionText)
									' The map is keyed by position ID, so two pieces that resolve
									' to the same ID are matched once.
									If Not PositionsToMatchDomariovani.ContainsKey(ConvertorPosition.ID) Then
										PositionsToMatchDomariovani.Add(ConvertorPosition.ID, ConvertorPosition.Text)
									End If
								Else
									NotExistSystemPositions.Add(SelectedPositionText)
								End If
							Next

							If PositionsToMatchDomariovani.Count > 0 Then
								' For "A01;X99" where X99 is unknown, A01 is stored when the flag
								' is False and nothing is stored when it is True.
								If (OnlyIfAllPositionsFromTextMatches = False) Or (OnlyIfAllPositionsFromTextMatches And NotExistSystemPositions.Count = 0) Then
									Dim Convertor As New DynamicInventory.ConvertorMatch(Inventory.ID, ConvertorItemInsertType.AutoMatch)
									' The item is built from the current reader row, using the
									' untrimmed PositionText; IDs that don't convert become -1.
									Convertor.Item = New DynamicInventory.ConvertorItem(Command.Reader("ID").ToString.ToInt32(-1), Inventory.ID, Command.Reader("PositionID").ToString.ToInt32(-1), Command.Reader("PositionText").ToString)
									For Each Item In PositionsToMatchDomariovani
										Convertor.PositionsToMatch.Add(New DynamicInventory.ConvertorPosition(Item.Key, Item.Value))
									Next
									' Matches are written item by item while the item reader is
									' still open.
									Convertor.StoreMatches()
								End If
							Else
								ReportProgress(2, 1, "Párování pozic", Total, Counter, PositionText)
							End If
							ReportProgress(2, 1, "Párování pozic", Total, Counter, PositionText)
							Counter += 1
						End While

					Catch ex As Exception
						' A failure stops the remaining items, while matches already stored stay
						' in place.
						Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)

					End Try
				End Using
			Catch ex As Exception
				Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
			End Try
		End Sub

	End Class
End Namespace
