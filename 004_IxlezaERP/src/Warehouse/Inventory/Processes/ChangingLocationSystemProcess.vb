' Converts one warehouse's stock positions between two location systems, the extended
' group/position system and the dynamic system. It acts only when WarehouseID is positive and both
' levels are OnGroup. For Extended to Dynamic, it marks dynamic location rows deleted and then
' passes every live group/position pair of SKLAD_Karty_Skupiny_Pozice to
' DynamicLocation.GetLocationID. For Dynamic to Extended, it marks group/position rows deleted and
' then passes every live dynamic pair with stock to ExtendedLocation.CreateLocationID. Run stores
' the arguments in the fields that Process reads and then calls the base RunAsync. Each statement
' runs on its own, so a failure partway through leaves the earlier updates in place.
Imports Ixleza.ERP.Config.Global.Products.General
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Warehouse.Inventory.Processes
Public Class ChangingLocationSystemProcess
    Inherits Processing.AsyncWorker

    ''' <summary>
    ''' Process does nothing unless this is greater than zero, so the initial -1 means no warehouse
    ''' is chosen.
    ''' </summary>
    Public WarehouseID As Integer = -1

    ''' <summary>
    ''' Process compares this with DestinationLocationSystem; only the Extended/Dynamic pair in
    ''' either direction leads to any database work.
    ''' </summary>
    Public SourceLocationSystem As WhsLocationSystem
    ''' <summary>
    ''' Process works only when this level and DestinationLocationLevel are both OnGroup.
    ''' </summary>
    Public SourceLocationLevel As WhsLocationLevel
    Public DestinationLocationSystem As WhsLocationSystem
    Public DestinationLocationLevel As WhsLocationLevel

    ''' <summary>
    ''' When set, the reset step clears the whole warehouse in one statement and ignores
    ''' PositionIDs. Otherwise only the positions listed in PositionIDs are reset.
    ''' </summary>
    Public Property ChangeWholeWarehouse As InventoryType = InventoryType.FullInventory
    ''' <summary>
    ''' Read only when the whole warehouse is not being changed. Its IDs are reset in batches of 20,
    ''' and its count is the progress total.
    ''' </summary>
    Public Property PositionIDs As List(Of Integer)

    Public Sub New()
        MyBase.New(True, "Změna pozičního systému", False, Processing.PerformanceImpact.mid)
    End Sub

    ''' <summary>
    ''' Copies every argument into the fields first, because Process reads them from the fields and
    ''' not from these parameters.
    ''' </summary>
    Public Sub Run(ByVal WarehouseID As Integer, ByVal SourceLocationSystem As WhsLocationSystem, ByVal SourceLocationLevel As WhsLocationLevel, ByVal DestinationLocationSystem As WhsLocationSystem, ByVal DestinationLocationLevel As WhsLocationLevel, ByVal ChangeWholeWarehouse As Boolean, ByVal PositionIDs As List(Of Integer))
        Me.WarehouseID = WarehouseID

        Me.SourceLocationSystem = SourceLocationSystem
        Me.SourceLocationLevel = SourceLocationLevel
        Me.DestinationLocationSystem = DestinationLocationSystem
        Me.DestinationLocationLevel = DestinationLocationLevel

        Me.ChangeWholeWarehouse = ChangeWholeWarehouse
        ' A missing list becomes an empty one, so the count in the progress text and the For Each
        ' loop still work. With an empty list, no reset UPDATE runs, but the activation step below
        ' still runs.
        Me.PositionIDs = If(PositionIDs Is Nothing, New List(Of Integer), PositionIDs)

        ' Must come last, after every field that Process reads has been set.
        MyBase.RunAsync()
    End Sub

    ''' <summary>
    ''' Chooses the branch from the system and level fields. It runs the reset step first and the
    ''' activation step second, and all the SQL shares the one SQLCommand.
    ''' </summary>
    Protected Overrides Sub Process()
        Using SQL As New SQLCommand
            Try
                Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__READING_DATA), 1, 0, "")

                ' A warehouse ID of zero or less skips all work; only the reading-data progress
                ' report above has been sent.
                If Me.WarehouseID > 0 Then
                    ' Any other pair of levels falls through with no database change.
                    If Me.SourceLocationLevel = WhsLocationLevel.OnGroup And Me.DestinationLocationLevel = WhsLocationLevel.OnGroup Then
                        ' Only a change between different systems is handled; Extended to Extended
                        ' or Dynamic to Dynamic does nothing.
                        If SourceLocationSystem = WhsLocationSystem.Extended And DestinationLocationSystem = WhsLocationSystem.Dynamic Then

                            Dim lstPosDel As New List(Of Integer)
                            ' The batch size caps how many IDs go into one IN list, and progress
                            ' is reported once per batch.
                            Dim RangeLength As Integer = 20
                            Dim Count As Integer
                            Count = 0

                            'RESET EXPLICITNÍCH DYNAMICKÝCH POZIC
                            If Me.ChangeWholeWarehouse Then
                                ' Progress is shown as 0 of 1 before the single statement and 1 of
                                ' 1 after it.
                                Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXPLICIT_DYNAMIC_POSITIONS), 1, 0, "")

                                ' A soft delete: the rows stay in SKLAD_Karty_Umisteni_Dynamicke
                                ' with IsDeleted = 1, stamped with the current user and the server
                                ' time.
                                SQL.CommandText = " " &
                            vbCrLf & "	UPDATE	" & vbTab & vbTab & "SKLAD_Karty_Umisteni_Dynamicke " &
                            vbCrLf & "	SET		" & vbTab & vbTab & vbTab & "IsDeleted = 1, " &
                            vbCrLf & "				" & vbTab & vbTab & "DateUpdated = getdate(), " &
                            vbCrLf & "				" & vbTab & vbTab & "IDUserUpdated = " & Session.Info.User.ID & " " &
                            vbCrLf & "	WHERE	" & vbTab & vbTab & "ID_Sklad = " & Me.WarehouseID & " "

                                SQL.ExecuteNonQuery()

                                Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXPLICIT_DYNAMIC_POSITIONS), 1, 1, "")
                            Else
                                ' Sends a 0-of-N report before any batch runs, so the progress bar
                                ' starts at zero.
                                Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXPLICIT_DYNAMIC_POSITIONS), Me.PositionIDs.Count, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__POSITION_0_OUT_OF_1, Count, Me.PositionIDs.Count))

                                ' Count tracks the IDs taken so far. For example, 45 IDs give
                                ' UPDATEs after IDs 20 and 40 in this loop and one more for the
                                ' last 5, with progress at 20, 40 and 45.
                                For Each ID_Pozice As Integer In Me.PositionIDs
                                    Count += 1

                                    lstPosDel.Add(ID_Pozice)

                                    ' Equality works here because the list is cleared after each
                                    ' flush, so it never grows past RangeLength.
                                    If lstPosDel.Count = RangeLength Then
                                        SQL.CommandText = " " &
                                vbCrLf & "	UPDATE	" & vbTab & vbTab & "SKLAD_Karty_Umisteni_Dynamicke " &
                                vbCrLf & "	SET		" & vbTab & vbTab & vbTab & "IsDeleted = 1, " &
                                vbCrLf & "				" & vbTab & vbTab & "DateUpdated = getdate(), " &
                                vbCrLf & "				" & vbTab & vbTab & "IDUserUpdated = " & Session.Info.User.ID & " " &
                                vbCrLf & "	WHERE	" & vbTab & vbTab & "ID_Sklad = " & Me.WarehouseID & " " &
                                vbCrLf & "			AND ID_Pozice IN (" & String.Join(",", lstPosDel) & ") "

                                        SQL.ExecuteNonQuery()

                                        ' The list is cleared only after the UPDATE succeeds; if
                                        ' the UPDATE throws, the catch below ends the whole
                                        ' process.
                                        lstPosDel.Clear()

                                        Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXPLICIT_DYNAMIC_POSITIONS), Me.PositionIDs.Count, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__POSITION_0_OUT_OF_1, Count, Me.PositionIDs.Count))
                                    End If
                                Next

                                ' Flushes the last partial batch. It is skipped when the ID count
                                ' is an exact multiple of 20, because the loop has already sent
                                ' every ID.
                                If lstPosDel.Count > 0 Then
                                    SQL.CommandText = " " &
                                vbCrLf & "	UPDATE	" & vbTab & vbTab & "SKLAD_Karty_Umisteni_Dynamicke " &
                                vbCrLf & "	SET		" & vbTab & vbTab & vbTab & "IsDeleted = 1, " &
                                vbCrLf & "				" & vbTab & vbTab & "DateUpdated = getdate(), " &
                                vbCrLf & "				" & vbTab & vbTab & "IDUserUpdated = " & Session.Info.User.ID & " " &
                                vbCrLf & "	WHERE	" & vbTab & vbTab & "ID_Sklad = " & Me.WarehouseID & " " &
                                vbCrLf & "			AND ID_Pozice IN (" & String.Join(",", lstPosDel) & ") "

                                    SQL.ExecuteNonQuery()

                                    lstPosDel.Clear()

                                    Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXPLICIT_DYNAMIC_POSITIONS), Me.PositionIDs.Count, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__POSITION_0_OUT_OF_1, Count, Me.PositionIDs.Count))
                                End If
                            End If

                            'AKTIVACE POZIC
                            SQL.CommandText = " " &
                        vbCrLf & "	SELECT	COUNT(*) " &
                        vbCrLf & "	FROM	( " &
                        vbCrLf & "			SELECT DISTINCT		" & vbTab & "ID_Pozice, ID_Skupina " &
                        vbCrLf & "			FROM				" & vbTab & "SKLAD_Karty_Skupiny_Pozice		with (nolock) " &
                        vbCrLf & "			WHERE				" & vbTab & "ID_Sklad = " & Me.WarehouseID & " " &
                        vbCrLf & "								" & vbTab & vbTab & vbTab & vbTab & "AND Deleted = 0 " &
                        vbCrLf & "			) DTBL "

                            ' Counts the distinct pairs under the same filter as the row query
                            ' below, so this value is the total the read loop counts toward in its
                            ' progress reports.
                            Dim PosCount As Integer = SQL.ScalarInt32()
                            Dim intPos As Integer
                            Dim intGrp As Integer
                            Dim intWhs As Integer = Me.WarehouseID

                            ' DISTINCT makes each group/position pair reach GetLocationID once,
                            ' even when several live rows share it.
                            SQL.CommandText = " " &
                        vbCrLf & "	SELECT DISTINCT		" & vbTab & "ID_Pozice, ID_Skupina " &
                        vbCrLf & "	FROM				" & vbTab & "SKLAD_Karty_Skupiny_Pozice		with (nolock) " &
                        vbCrLf & "	WHERE				" & vbTab & "ID_Sklad = " & Me.WarehouseID & " " &
                        vbCrLf & "						" & vbTab & vbTab & vbTab & vbTab & "AND Deleted = 0 " &
                        vbCrLf & "	 "

                            Count = 0

                            ' Read is called on the same SQLCommand whose text was just set, so
                            ' each row of the distinct pair query is visited in turn.
                            While SQL.Read
                                ' The column is turned into text and then parsed, with -1 passed
                                ' to ToInt32 as the fallback value.
                                intPos = ((SQL.Reader("ID_Pozice")).ToString).ToInt32(-1)
                                intGrp = ((SQL.Reader("ID_Skupina")).ToString).ToInt32(-1)

                                ' Called once per pair, with the arguments in the order group,
                                ' position, warehouse.
                                Dim LocationID As Integer = Locations.DynamicLocation.GetLocationID(intGrp, intPos, intWhs)

                                Count += 1

                                ' Reported after every row, unlike the reset step, which reports
                                ' once per batch of 20.
                                Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__CREATING_ACTIVATING_DYNAMIC_LOCATIONS), PosCount, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__POSITION_0_OUT_OF_1, Count, PosCount))
                            End While
                        ElseIf SourceLocationSystem = WhsLocationSystem.Dynamic And DestinationLocationSystem = WhsLocationSystem.Extended Then

                            ' Mirrors the Extended to Dynamic branch above, but the reset targets
                            ' SKLAD_Karty_Skupiny_Pozice and uses its Deleted, Deleted_Date and
                            ' Deleted_IDUser columns.
                            Dim lstPosDel As New List(Of Integer)
                            Dim RangeLength As Integer = 20
                            Dim Count As Integer
                            Count = 0

                            If Me.ChangeWholeWarehouse Then
                                Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXTENDED_POSITIONS), 1, 0, "")

                                ' Soft-deletes every group/position row of the warehouse in one
                                ' statement, stamped with the current user and the server time.
                                SQL.CommandText = " " &
                            vbCrLf & "	UPDATE	" & vbTab & vbTab & "SKLAD_Karty_Skupiny_Pozice " &
                            vbCrLf & "	SET		" & vbTab & vbTab & vbTab & "Deleted = 1, " &
                            vbCrLf & "				" & vbTab & vbTab & "Deleted_Date = getdate(), " &
                            vbCrLf & "				" & vbTab & vbTab & "Deleted_IDUser = " & Session.Info.User.ID & " " &
                            vbCrLf & "	WHERE	" & vbTab & vbTab & "ID_Sklad = " & Me.WarehouseID & " "

                                SQL.ExecuteNonQuery()

                                Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXTENDED_POSITIONS), 1, 1, "")
                            Else
                                Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXTENDED_POSITIONS), Me.PositionIDs.Count, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__POSITION_0_OUT_OF_1, Count, Me.PositionIDs.Count))

                                ' Same batching as the dynamic reset: for example, 25 IDs give one
                                ' UPDATE of 20 here and one of 5 after the loop.
                                For Each ID_Pozice As Integer In Me.PositionIDs
                                    Count += 1

                                    lstPosDel.Add(ID_Pozice)

                                    If lstPosDel.Count = RangeLength Then
                                        SQL.CommandText = " " &
                                vbCrLf & "	UPDATE	" & vbTab & vbTab & "SKLAD_Karty_Skupiny_Pozice " &
                                vbCrLf & "	SET		" & vbTab & vbTab & vbTab & "Deleted = 1, " &
                                vbCrLf & "				" & vbTab & vbTab & "Deleted_Date = getdate(), " &
                                vbCrLf & "				" & vbTab & vbTab & "Deleted_IDUser = " & Session.Info.User.ID & " " &
                                vbCrLf & "	WHERE	" & vbTab & vbTab & "ID_Sklad = " & Me.WarehouseID & " " &
                                vbCrLf & "			AND ID_Pozice IN (" & String.Join(",", lstPosDel) & ") "

                                        SQL.ExecuteNonQuery()

                                        lstPosDel.Clear()

                                        Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXTENDED_POSITIONS), Me.PositionIDs.Count, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__POSITION_0_OUT_OF_1, Count, Me.PositionIDs.Count))
                                    End If
                                Next

                                ' Sends the remainder of fewer than 20 IDs. It is skipped when the
                                ' loop has already flushed them all.
                                If lstPosDel.Count > 0 Then
                                    SQL.CommandText = " " &
                                vbCrLf & "	UPDATE	" & vbTab & vbTab & "SKLAD_Karty_Skupiny_Pozice " &
                                vbCrLf & "	SET		" & vbTab & vbTab & vbTab & "Deleted = 1, " &
                                vbCrLf & "				" & vbTab & vbTab & "Deleted_Date = getdate(), " &
                                vbCrLf & "				" & vbTab & vbTab & "Deleted_IDUser = " & Session.Info.User.ID & " " &
                                vbCrLf & "	WHERE	" & vbTab & vbTab & "ID_Sklad = " & Me.WarehouseID & " " &
                                vbCrLf & "			AND ID_Pozice IN (" & String.Join(",", lstPosDel) & ") "

                                    SQL.ExecuteNonQuery()

                                    lstPosDel.Clear()

                                    Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXTENDED_POSITIONS), Me.PositionIDs.Count, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__POSITION_0_OUT_OF_1, Count, Me.PositionIDs.Count))
                                End If
                            End If

                            'AKTIVACE POZIC
                            SQL.CommandText = " " &
                        vbCrLf & "	SELECT	COUNT(*) " &
                        vbCrLf & "	FROM	( " &
                        vbCrLf & "			SELECT DISTINCT		" & vbTab & "ID_Pozice, ID_Skupina " &
                        vbCrLf & "			FROM				" & vbTab & "SKLAD_Karty_Umisteni_Dynamicke	with (nolock) " &
                        vbCrLf & "			WHERE				" & vbTab & "ID_Sklad = " & Me.WarehouseID & " " &
                        vbCrLf & "								" & vbTab & vbTab & vbTab & vbTab & "AND IsDeleted = 0 " &
                        vbCrLf & "								" & vbTab & vbTab & vbTab & vbTab & "AND Qty > 0 " &
                        vbCrLf & "			) DTBL "

                            ' Uses the same filter as the row query below, so the progress total
                            ' matches the number of rows read.
                            Dim ItmCount As Integer = SQL.ScalarInt32()
                            Dim intPos As Integer
                            Dim intGrp As Integer
                            Dim intWhs As Integer = Me.WarehouseID

                            ' Only dynamic rows that are not deleted and have Qty above zero are
                            ' used, so empty dynamic locations get no extended location.
                            SQL.CommandText = " " &
                        vbCrLf & "	SELECT DISTINCT		" & vbTab & "ID_Pozice, ID_Skupina " &
                        vbCrLf & "	FROM				" & vbTab & "SKLAD_Karty_Umisteni_Dynamicke	with (nolock) " &
                        vbCrLf & "	WHERE				" & vbTab & "ID_Sklad = " & Me.WarehouseID & " " &
                        vbCrLf & "						" & vbTab & vbTab & vbTab & vbTab & "AND IsDeleted = 0 " &
                        vbCrLf & "						" & vbTab & vbTab & vbTab & vbTab & "AND Qty > 0 " &
                        vbCrLf & "	 "

                            Count = 0

                            While SQL.Read
                                intGrp = ((SQL.Reader("ID_Skupina")).ToString).ToInt32(-1)
                                intPos = ((SQL.Reader("ID_Pozice")).ToString).ToInt32(-1)


                                ' Called once per distinct pair, in the order group, position,
                                ' warehouse.
                                Locations.ExtendedLocation.CreateLocationID(intGrp, intPos, intWhs)

                                Count += 1

                                Me.ReportProgress(2, 1, Session.Info.Language.GetValue(StringLibrary.ID.PROCESSING__CHANGINGLOCATIONSYSTEM__CREATING_ACTIVATING_EXTENDED_LOCATIONS), ItmCount, Count, Session.Info.Language.GetValue(StringLibrary.ID.GENERIC__POSITION_0_OUT_OF_1, Count, ItmCount))
                            End While
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Every failure is logged and the process ends here. Nothing is rolled back, so
                ' resets and location calls done before the failure remain.
                Errors.Logger.LogEx(ex, Reflection.MethodInfo.GetCurrentMethod())
            End Try
        End Using
    End Sub

End Class
End Namespace
