' Runs a configurable database maintenance job as a background worker: each enabled cleanup step
' deletes orphaned or outdated rows, then index maintenance runs per table-name prefix, then
' statistics are refreshed, and last come optional session kills and file shrinks. Process drives
' the whole sequence, reading every switch, retention period and timeout from the
' EngineConfiguration passed to the constructor. Two command objects are shared across the cleanup
' steps: one selects or counts candidate rows and the other executes the deletes. Between steps
' the inherited CancelPending flag is checked, and a cancel leaves Process at once. ReindexTable
' and the StatisticsUpdate overloads do the per-table and per-statistic work, each with its own
' command and error logging.
Option Explicit On
Option Strict On
Imports Ixleza
Imports Ixleza.ERP.Communication
Imports Ixleza.ERP.EnumsGlobal

Namespace Database.Maintenance
''' <summary>
''' Relies on members inherited from Processing.AsyncWorker (Process, CancelPending, AppendLog,
''' AppendLogErr, ReportProgress) for the worker lifecycle, cancellation, the log and progress
''' reporting.
''' </summary>
Public Class Engine
    Inherits Processing.AsyncWorker
    ''' <summary>
    ''' Set once by the constructor and read by nearly every step. Process uses it on its first
    ''' line, outside any Try, so a Nothing configuration fails there before any maintenance starts.
    ''' </summary>
    Private Config As EngineConfiguration = Nothing
    ''' <summary>
    ''' Only stores the configuration. Nothing runs until the base worker invokes Process.
    ''' </summary>
    Public Sub New(ByVal Cfg As EngineConfiguration)
        MyBase.New(True, "Komplexní údržba databáze", True, Processing.PerformanceImpact.High)
        Config = Cfg
    End Sub
    ''' <summary>
    ''' Runs the enabled steps in a fixed order. Several cleanup steps depend on that order, because
    ''' later deletes find rows that earlier deletes orphaned. Each cleanup step has its own Try, so
    ''' a failure is logged and the next step still runs. The reindex, statistics and
    ''' trigger-exception steps have no inner Try, so an exception there jumps to the outer Catch
    ''' and skips every later step. A cancel uses Exit Sub, which also skips the kill-locks, shrink
    ''' and final progress calls at the end.
    ''' </summary>
    Protected Overrides Sub Process()
        ' Fixed total passed as the first argument of every step's ReportProgress call.
        ' RowsProcessed counts the enabled steps started so far, so the value reported for a step
        ' is the number of steps begun before it.
        Dim RowsCount As Integer = 44
        Dim RowsProcessed As Integer = 0
        ' Runs before the Try. SQLKillLocks swallows its own errors, so a failed kill never stops
        ' the maintenance run.
        If (Config.KillLocksOnStart = True) Then SQLKillLocks()
        Try
            ' Both commands live for the whole cleanup and reindex phase. SQL2 evaluates counts or
            ' builds candidate ID lists, while SQL runs the DELETE, ALTER or listing statements.
            ' This lets the first step check the remaining count and delete a batch in turn
            ' without reusing one command for both.
            Using SQL As New NSCore.SQLClient.SQLCommand
                Using SQL2 As New NSCore.SQLClient.SQLCommand
                    ' Smaž polozky bez nazvu, sortimentu, skupiny
                    If (Config.ClearInvalidProducts = True) Then
                        Try
                            AppendLog("Clear invalid products")
                            ReportProgress(RowsCount, RowsProcessed, "Clear invalid products")
                            RowsProcessed += 1
                            Dim RowsDeleted As Integer = 0
                            ' The count query is the loop condition and is evaluated before every
                            ' batch. The loop ends when no rows match the criteria (type -1, level
                            ' 1, empty code) or when a cancel arrives.
                            SQL2.CommandText = "SELECT count(ID) FROM SKLAD_Produkty with (nolock) WHERE id_Typ = -1 and id_level = 1  and len(kod_zbozi)= 0"
                            SQL2.CommandTimeout = 90
                            Do While SQL2.ScalarInt32 > 0
                                ' Deletes at most 100 matching rows per statement, which keeps
                                ' each DELETE short. For example, 250 matches take three passes
                                ' (100, 100, 50) before the count returns 0.
                                SQL.CommandText = "DELETE SKLAD_Produkty WHERE ID IN (SELECT TOP 100 ID FROM SKLAD_Produkty with (nolock) WHERE id_Typ = -1 and id_level = 1  and len(kod_zbozi)= 0) "
                                SQL.CommandTimeout = 90
                                RowsDeleted += SQL.ExecuteNonQuery()
                                ' A cancel exits Process from inside the loop. Batches already
                                ' deleted stay deleted, and the completion log line is not
                                ' written.
                                If CancelPending Then Exit Sub
                            Loop
                            AppendLog("Clear invalid products finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            ' Logs the full exception text and continues with the next step. The
                            ' rows deleted before the failure are not reported.
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    ' Each check between steps leaves Process entirely, so the finalization after
                    ' the outer Try (kill locks, shrink, final progress) does not run after a
                    ' cancel.
                    If CancelPending Then Exit Sub
                    ' Smaž univerzalni skupiny, ktere neobsahuji zadny diil
                    If (Config.ClearInvalidUniparts = True) Then
                        Try
                            AppendLog("Clear empty universal parts")
                            ReportProgress(RowsCount, RowsProcessed, "Clear empty universal parts")
                            RowsProcessed += 1
                            ' Removes connection rows whose ID_Skupina no longer matches any row
                            ' in SKLAD_Produkty. The LEFT JOIN with the IS NULL test selects
                            ' exactly those rows that have no partner. It runs in one statement
                            ' with a 150-second timeout.
                            SQL.CommandText = "DELETE	SKLAD_Produkty_EshopStructure_Connection " &
                                              "FROM	SKLAD_Produkty_EshopStructure_Connection LEFT JOIN SKLAD_Produkty ON SKLAD_Produkty_EshopStructure_Connection.ID_Skupina = SKLAD_Produkty.ID " &
                                              "WHERE	SKLAD_produkty.ID is null "
                            SQL.CommandTimeout = 150
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery
                            AppendLog("Clear empty universal parts finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub
                    ' Smaz nazvy, ktere neobsahuji zadny produkt 
                    If (Config.ClearUnusedNames = True) Then
                        Try
                            AppendLog("Clear unused names")
                            ReportProgress(RowsCount, RowsProcessed, "Clear unused names")
                            RowsProcessed += 1
                            ' Deletes name rows that no level-1 product with id_nazev > 0
                            ' references, unless Je_Spravny is set. A NULL Je_Spravny counts as 0
                            ' and is deletable. This runs before the sortiment step because that
                            ' step keeps any sortiment still referenced by SKLAD_CIS_Nazvy, so
                            ' removing names first can free more sortiments in the same run.
                            SQL.CommandText = "DELETE	SKLAD_CIS_Nazvy  " &
                                              "FROM	SKLAD_CIS_Nazvy " &
                                              "		Left Join  " &
                                              "		(SELECT DISTINCT ID_Nazev FROM SKLAD_Produkty with (nolock)  where id_level=1 and id_nazev > 0) P on P.ID_Nazev = SKLAD_CIS_Nazvy.ID  " &
                                              "WHERE	p.ID_Nazev Is null and isnull(SKLAD_CIS_Nazvy.Je_Spravny,0) = 0 "
                            SQL.CommandTimeout = 1500
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery
                            AppendLog("Clear unused names finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub
                    ' Smaz sortimenty, ktere neobsahuji zadny produkt 
                    If (Config.ClearUnusedSortiments = True) Then
                        Try
                            AppendLog("Clear unused sortiments")
                            ReportProgress(RowsCount, RowsProcessed, "Clear unused sortiments")
                            RowsProcessed += 1
                            ' A sortiment is deleted only if no level-1 product uses it and no row
                            ' in SKLAD_CIS_Nazvy points to it. Under standard SQL, a NULL in
                            ' SKLAD_CIS_Nazvy.ID_Sortiment makes NOT IN match nothing, and then
                            ' this step deletes no rows.
                            SQL.CommandText = "DELETE		SKLAD_CIS_Sortimenty  " &
                                              "FROM		SKLAD_CIS_Sortimenty " &
                                              "			LEFT JOIN " &
                                              "			(SELECT DISTINCT ID_Sortiment FROM SKLAD_Produkty with (nolock) where id_level=1 and id_nazev > 0) P on P.ID_Sortiment = SKLAD_CIS_Sortimenty.ID " &
                                              "WHERE		p.ID_Sortiment is null " &
                                              "			AND ID NOT IN (SELECT ID_Sortiment FROM SKLAD_CIS_Nazvy) "
                            SQL.CommandTimeout = 90
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery
                            AppendLog("Clear unused sortiments finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub
                    'Smaz podskupiny, ktere neobsahuji zadny produkt
                    If (Config.ClearUnusedSubGroups = True) Then
                        Try
                            AppendLog("Clear unused product subgroups")
                            ReportProgress(RowsCount, RowsProcessed, "Clear unused product subgroups")
                            RowsProcessed += 1
                            ' Deletes level-2 product groups with no product in ID_Podskupina,
                            ' except those still referenced by SKLAD_CIS_Sortimenty.ID_Skupina. It
                            ' runs after the sortiment step, so sortiments removed just before no
                            ' longer protect their groups.
                            SQL.CommandText = "DELETE		SKLAD_CIS_Produktoveskupiny   " &
                                              "FROM		SKLAD_CIS_Produktoveskupiny " &
                                              "			LEFT JOIN " &
                                              "			(SELECT DISTINCT ID_Podskupina  FROM SKLAD_Produkty with (nolock) where id_level=1 and id_nazev > 0) P on P.ID_Podskupina = SKLAD_CIS_Produktoveskupiny.ID " &
                                              "WHERE		p.ID_Podskupina  is null  " &
                                              "			AND SKLAD_CIS_Produktoveskupiny.ID_Level = 2 " &
                                              "			AND ID NOT IN (SELECT ID_Skupina FROM SKLAD_CIS_Sortimenty) "
                            SQL.CommandTimeout = 90
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery
                            AppendLog("Clear unused product subgroups finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub
                    'Smaz skupiny, ktere neobsahuji zadny produkt
                    If (Config.ClearUnusedGroups = True) Then
                        Try
                            AppendLog("Clear unused product groups")
                            ReportProgress(RowsCount, RowsProcessed, "Clear unused product groups")
                            RowsProcessed += 1
                            ' Deletes level-1 groups with no product in ID_Skupina, unless some
                            ' level-2 group still names them as ID_Parent. It runs after the
                            ' subgroup step, so a parent whose subgroups were all deleted above
                            ' becomes eligible in the same run.
                            SQL.CommandText = "DELETE		SKLAD_CIS_Produktoveskupiny   " &
                                              "FROM		SKLAD_CIS_Produktoveskupiny " &
                                              "			LEFT JOIN " &
                                              "			(SELECT DISTINCT ID_Skupina FROM SKLAD_Produkty with (nolock) where id_level=1 and id_nazev > 0) P on P.ID_Skupina = SKLAD_CIS_Produktoveskupiny.ID " &
                                              "WHERE		p.ID_Skupina  is null  " &
                                              "			AND SKLAD_CIS_Produktoveskupiny.ID_Level = 1 " &
                                              "			AND ID NOT IN (SELECT ID_Parent FROM SKLAD_CIS_Produktoveskupiny WHERE ID_Level = 2) "
                            SQL.CommandTimeout = 90
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery
                            AppendLog("Clear unused product groups finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub
                    'Smaž historii 
                    If (Config.ClearMessengerHistory = True) Then
                        Try
                            Dim RowsDeleted As Integer = 0
                            AppendLog("Clear messenger history")
                            ReportProgress(RowsCount, RowsProcessed, "Clear messenger history")
                            RowsProcessed += 1
                            ' Delegates to the messenger history module, passing the number of
                            ' days to keep. The returned count is only logged.
                            RowsDeleted = Ixleza.ERP.Communication.Internal.History.Clear(Config.ClearMessengerHistoryLeaveDays)
                            AppendLog("Clear messenger history finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    'Smaž Email Historii
                    If CancelPending Then Exit Sub
                    If (Config.ClearEmailHistory = True) Then
                        Try
                            Dim RowsDeleted As Integer = 0
                            AppendLog("Clear e-mail history")
                            ReportProgress(RowsCount, RowsProcessed, "Clear e-mail history")
                            RowsProcessed += 1
                            ' Same pattern for e-mail history, using its own retention setting.
                            RowsDeleted = Ixleza.ERP.Communication.Email.History.Clear(Config.ClearEmailHistoryLeaveDays)
                            AppendLog("Clear e-mail history finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub
                    If (Config.ClearEmailHistoryContent = True) Then
                        Try
                            Dim RowsDeleted As Integer = 0
                            AppendLog("Clear e-mail body in e-mail history")
                            ReportProgress(RowsCount, RowsProcessed, "Clear e-mail body in e-mail history")
                            RowsProcessed += 1
                            ' Passes a separate retention period to ClearContent, which is
                            ' distinct from History.Clear. The log text mentions e-mail bodies.
                            RowsDeleted = Ixleza.ERP.Communication.Email.History.ClearContent(Config.ClearEmailHistoryContentLeaveDays)
                            AppendLog("Clear e-mail body in e-mail hostiry finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If

                    ' Smaz produkty bez dodavatele
                    If CancelPending Then Exit Sub
                    If (Config.ClearProductWithoutSupplier = True) Then
                        Try
                            AppendLog("Clear products without supplier")
                            ReportProgress(RowsCount, RowsProcessed, "Clear products without supplier")
                            RowsProcessed += 1
                            SQL2.CommandTimeout = 300
                            ' Collects at most 100000 level-2 product IDs whose ID_Dodavatel is
                            ' positive but matches no row in SYSTEM_Kontakty. Larger backlogs need
                            ' repeated runs. Products with ID_Dodavatel 0 or negative are never
                            ' selected.
                            SQL2.CommandText = "SELECT	 " &
                                                   "TOP 100000	" &
                                                   "SKLAD_Produkty.ID FROM		SKLAD_Produkty " &
                                                   "			LEFT " &
                                                   "			JOIN SYSTEM_Kontakty Dodavatele ON Dodavatele.ID= SKLAD_Produkty.ID_Dodavatel WHERE		SKLAD_Produkty.ID_Level = 2 AND SKLAD_Produkty.ID_Dodavatel > 0	AND Dodavatele.ID is null  "
                            ' The candidate IDs are read into memory before any delete, so the
                            ' deletes below do not change the list being iterated.
                            Dim Items As List(Of Integer) = SQL2.ExecuteList
                            Dim RowsDeleted As Integer = 0
                            Dim RowsCurrent As Integer = 0
                            Dim ItemIN As String = ""
                            ' The DELETE timeout for this step comes from
                            ' ClearInvalidReplacingTimeout, the same setting used by the
                            ' replacement, price and minicross batches.
                            SQL.CommandTimeout = Config.ClearInvalidReplacingTimeout
                            ' Groups IDs into IN lists of 21. The first item starts the list with
                            ' RowsCurrent 1, and items 2 to 21 are appended while RowsCurrent is
                            ' still at most 20, which leaves it at 21. Item 22 falls into Else,
                            ' which sends the 21-ID DELETE and starts a new list with item 22. For
                            ' 50 IDs, two DELETEs of 21 run inside the loop and the final 8 go out
                            ' after it.
                            For Each item In Items
                                If (RowsCurrent = 0) Then
                                    ItemIN = ItemIN & item
                                    RowsCurrent += 1
                                ElseIf (RowsCurrent > 0) And (RowsCurrent <= 20) Then
                                    ItemIN = ItemIN & ", " & item
                                    RowsCurrent += 1
                                Else
                                    ' The current item is not in ItemIN when this DELETE runs. It
                                    ' becomes the first entry of the next list instead, so no ID
                                    ' is skipped.
                                    SQL.CommandText = "DELETE		SKLAD_Produkty WHERE ID in (" & ItemIN & ") "
                                    SQL.ExecuteNonQuery()
                                    ItemIN = CStr(item)
                                    RowsCurrent = 1
                                End If
                                ' Counts IDs visited, not rows the DELETE statements reported, so
                                ' the logged total is the size of the candidate list processed.
                                RowsDeleted += 1
                                ' On cancel, the IDs already gathered in ItemIN for the unsent
                                ' batch are not deleted before Process exits.
                                If CancelPending Then Exit Sub
                            Next
                            ' Sends the last partial list. An empty candidate list leaves ItemIN
                            ' empty, so no DELETE with an empty IN list is built.
                            If (ItemIN.Length > 0) Then
                                SQL.CommandText = "DELETE		SKLAD_Produkty WHERE ID in (" & ItemIN & ") "
                                SQL.ExecuteNonQuery()
                            End If
                            Items.Clear()
                            AppendLog("Clear products without supplier finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    ' Smaž neplatné náhradní díly
                    If CancelPending Then Exit Sub
                    If (Config.ClearInvalidReplacing = True) Then
                        Try
                            AppendLog("Clear invalid replacing")
                            ReportProgress(RowsCount, RowsProcessed, "Clear invalid replacing")
                            RowsProcessed += 1
                            SQL2.CommandTimeout = Config.ClearInvalidReplacingTimeout
                            ' Selects replacement rows where either side is -1 or points to a
                            ' product that no longer exists. The two LEFT JOINs are kept apart by
                            ' the aliases P1 and P2. The IDs are then deleted in the same 21-ID
                            ' batches as above, using the configured timeout for both the select
                            ' and the deletes.
                            SQL2.CommandText = "select		SKLAD_Produkty_Nahrady.ID " &
                                                   "from		SKLAD_Produkty_Nahrady with (nolock)  " &
                                                   "			LEFT JOIN " &
                                                   "			SKLAD_Produkty P1 with (nolock) ON P1.ID = SKLAD_Produkty_Nahrady.ID_Produkt  " &
                                                   "			LEFT JOIN " &
                                                   "			SKLAD_Produkty P2 with (nolock) ON P2.ID = SKLAD_Produkty_Nahrady.ID_Nahrada  " &
                                                   "WHERE		ID_Produkt = -1 or ID_Nahrada = -1 or p1.ID is null or p2.ID is null "
                            Dim Items As List(Of Integer) = SQL2.ExecuteList
                            Dim RowsDeleted As Integer = 0
                            Dim RowsCurrent As Integer = 0
                            Dim ItemIN As String = ""

                            SQL.CommandTimeout = Config.ClearInvalidReplacingTimeout
                            For Each item In Items
                                If (RowsCurrent = 0) Then
                                    ItemIN = ItemIN & item
                                    RowsCurrent += 1
                                ElseIf (RowsCurrent > 0) And (RowsCurrent <= 20) Then
                                    ItemIN = ItemIN & ", " & item
                                    RowsCurrent += 1
                                Else
                                    SQL.CommandText = "DELETE		SKLAD_Produkty_Nahrady WHERE ID in (" & ItemIN & ") "
                                    SQL.ExecuteNonQuery()
                                    ItemIN = CStr(item)
                                    RowsCurrent = 1
                                End If
                                RowsDeleted += 1
                                If CancelPending Then Exit Sub
                            Next
                            If (ItemIN.Length > 0) Then
                                SQL.CommandText = "DELETE		SKLAD_Produkty_Nahrady WHERE ID in (" & ItemIN & ") "
                                SQL.ExecuteNonQuery()
                            End If
                            Items.Clear()
                            AppendLog("Clear invalid replacing (same records) (total " & RowsDeleted & " rows)")

                            ' Smaž stejné nahrady
                            SQL.CommandText = "DELETE sklad_produkty_nahrady WHERE id_produkt=id_nahrada"
                            ' Removes rows that name a product as its own replacement, in one
                            ' statement after the batched pass.
                            SQL.ExecuteNonQuery()
                            ' Both log lines report RowsDeleted from the batched pass. The row
                            ' count of the self-replacement DELETE is not captured.
                            AppendLog("Clear invalid replacing finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If

                    ' Smaz produkty bez ceny
                    If CancelPending Then Exit Sub
                    If (Config.ClearProductWithoutPrice = True) Then
                        Try
                            AppendLog("Clear products without price and movement")
                            ReportProgress(RowsCount, RowsProcessed, "Clear products without price and movement")
                            RowsProcessed += 1
                            SQL2.CommandTimeout = 500
                            ' Picks at most 100000 level-2 products with a zero or NULL purchase
                            ' price and no rows in SKLAD_Karty, DOKLADY_Polozky or
                            ' OBJEDNAVKY_Polozky. Each grouped subquery counts rows per product,
                            ' and isnull turns a missing join into 0. A product referenced
                            ' anywhere in those tables is kept.
                            SQL2.CommandText = "SELECT	TOP 100000 SKLAD_Produkty.ID " &
                                                   " FROM	SKLAD_Produkty with (nolock)  " &
                                                   "		LEFT JOIN " &
                                                   "		(SELECT Count(ID) as Pocet, ID_Produkt FROM SKLAD_Karty with (nolock) GROUP BY ID_Produkt) SK ON SK.ID_Produkt = SKLAD_Produkty.ID  " &
                                                   "		LEFT JOIN " &
                                                   "		(SELECT Count(ID) as Pocet, ID_Produkt FROM DOKLADY_Polozky with (nolock) GROUP BY ID_Produkt) DP ON DP.ID_Produkt = SKLAD_Produkty.ID  " &
                                                   "		LEFT JOIN " &
                                                   "		(SELECT Count(ID) as Pocet, ID_Produkt FROM OBJEDNAVKY_Polozky with (nolock) GROUP BY ID_Produkt) OP ON OP.ID_Produkt = SKLAD_Produkty.ID  " &
                                                   "WHERE	SKLAD_Produkty.ID_Level = 2  " &
                                                   "		AND isnull(SKLAD_Produkty.Cena_Nakupni,0.00) = 0.00  " &
                                                   "		AND isnull(SK.Pocet,0) = 0 " &
                                                   "		AND isnull(DP.Pocet,0) = 0 " &
                                                   "		AND isnull(OP.Pocet,0) = 0 "
                            ' Same load-then-batch pattern as the supplier step. The 500-second
                            ' timeout applies only to this selection.
                            Dim Items As List(Of Integer) = SQL2.ExecuteList
                            Dim RowsDeleted As Integer = 0
                            Dim RowsCurrent As Integer = 0
                            Dim ItemIN As String = ""
                            SQL.CommandTimeout = Config.ClearInvalidReplacingTimeout
                            For Each item In Items
                                If (RowsCurrent = 0) Then
                                    ItemIN = ItemIN & item
                                    RowsCurrent += 1
                                ElseIf (RowsCurrent > 0) And (RowsCurrent <= 20) Then
                                    ItemIN = ItemIN & ", " & item
                                    RowsCurrent += 1
                                Else
                                    SQL.CommandText = "DELETE		SKLAD_Produkty WHERE ID in (" & ItemIN & ") "
                                    SQL.ExecuteNonQuery()
                                    ItemIN = CStr(item)
                                    RowsCurrent = 1
                                End If
                                RowsDeleted += 1
                                If CancelPending Then Exit Sub
                            Next
                            If (ItemIN.Length > 0) Then
                                SQL.CommandText = "DELETE		SKLAD_Produkty WHERE ID in (" & ItemIN & ") "
                                SQL.ExecuteNonQuery()
                            End If
                            Items.Clear()
                            ' Unlike the other steps, the completion message has no row total,
                            ' although RowsDeleted is counted.
                            AppendLog("Clear products without price And movement finished")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub
                    ' Smaž nepouzivane ceny
                    If (Config.ClearUnusedPrices = True) Then
                        Try
                            AppendLog("Clear unused prices")
                            ReportProgress(RowsCount, RowsProcessed, "Clear unused prices")
                            RowsProcessed += 1
                            SQL.CommandTimeout = 1500
                            ' Deletes price rows whose product no longer exists. It runs after all
                            ' the product-deleting steps, so prices of products removed earlier in
                            ' this run are caught as well.
                            SQL.CommandText = "DELETE SKLAD_Produkty_Ceny " &
                                                   "FROM SKLAD_Produkty_Ceny " &
                                                   "LEFT JOIN SKLAD_Produkty On SKLAD_Produkty.ID=SKLAD_Produkty_Ceny.ID_Produkt " &
                                                   "where   SKLAD_Produkty.ID Is null "
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery(3)
                            If CancelPending Then Exit Sub
                            AppendLog("Clear unused prices finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub

                    ' Smaz dodací kody, ktere neobsahuji produkty nebo dodavatele
                    If (Config.ClearInvalidMinicross = True) Then
                        Try
                            AppendLog("Clear invalid minicross items (without existing product)")
                            ReportProgress(RowsCount, RowsProcessed, "Clear invalid minicross items (without existing product)")
                            RowsProcessed += 1
                            SQL2.CommandTimeout = 300
                            ' First pass over SYSTEM_Kontakty_Cross: collects rows whose
                            ' ID_Produkt matches no product, then deletes them in 21-ID batches.
                            SQL2.CommandText = "Select SYSTEM_Kontakty_Cross.ID " &
                                                   "FROM	SYSTEM_Kontakty_Cross With (nolock) " &
                                                   "LEFT JOIN	SKLAD_Produkty With (nolock) On SKLAD_Produkty.ID = SYSTEM_Kontakty_Cross.ID_Produkt " &
                                                   "where	SKLAD_Produkty.ID Is null "
                            Dim Items As List(Of Integer) = SQL2.ExecuteList
                            Dim RowsDeleted As Integer = 0
                            Dim RowsCurrent As Integer = 0
                            Dim ItemIN As String = ""
                            SQL.CommandTimeout = Config.ClearInvalidReplacingTimeout
                            For Each item In Items
                                If (RowsCurrent = 0) Then
                                    ItemIN = ItemIN & item
                                    RowsCurrent += 1
                                ElseIf (RowsCurrent > 0) And (RowsCurrent <= 20) Then
                                    ItemIN = ItemIN & ", " & item
                                    RowsCurrent += 1
                                Else
                                    SQL.CommandText = "DELETE		SYSTEM_Kontakty_Cross WHERE ID In (" & ItemIN & ") "
                                    SQL.ExecuteNonQuery()
                                    ItemIN = CStr(item)
                                    RowsCurrent = 1
                                End If
                                RowsDeleted += 1
                                If CancelPending Then Exit Sub
                            Next
                            If (ItemIN.Length > 0) Then
                                SQL.CommandText = "DELETE		SYSTEM_Kontakty_Cross WHERE ID In (" & ItemIN & ") "
                                SQL.ExecuteNonQuery()
                            End If
                            Items.Clear()
                            AppendLog("Clear invalid minicross items (without existing product) finished (total " & RowsDeleted & " rows)")

                            AppendLog("Clear invalid minicross items (without supplier)")
                            SQL2.CommandTimeout = 300
                            ' Second pass reuses the same variables, reset to empty, to remove
                            ' cross rows whose id_kontakt has no contact. Rows already deleted in
                            ' the first pass cannot appear again, because this selection runs
                            ' after those deletes.
                            SQL2.CommandText = "Select  SYSTEM_Kontakty_Cross.ID " &
                                                   "FROM	SYSTEM_Kontakty_Cross With (nolock) " &
                                                   "LEFT JOIN	SYSTEM_Kontakty With (nolock) On SYSTEM_Kontakty.ID = SYSTEM_Kontakty_Cross.id_kontakt " &
                                                   "where	SYSTEM_Kontakty.ID Is null  "
                            Items = SQL2.ExecuteList
                            RowsDeleted = 0
                            RowsCurrent = 0
                            ItemIN = ""
                            SQL.CommandTimeout = Config.ClearInvalidReplacingTimeout
                            For Each item In Items
                                If (RowsCurrent = 0) Then
                                    ItemIN = ItemIN & item
                                    RowsCurrent += 1
                                ElseIf (RowsCurrent > 0) And (RowsCurrent <= 20) Then
                                    ItemIN = ItemIN & ", " & item
                                    RowsCurrent += 1
                                Else
                                    SQL.CommandText = "DELETE		SYSTEM_Kontakty_Cross WHERE ID In (" & ItemIN & ") "
                                    SQL.ExecuteNonQuery()
                                    ItemIN = CStr(item)
                                    RowsCurrent = 1
                                End If
                                RowsDeleted += 1
                                If CancelPending Then Exit Sub
                            Next
                            If (ItemIN.Length > 0) Then
                                SQL.CommandText = "DELETE		SYSTEM_Kontakty_Cross WHERE ID In (" & ItemIN & ") "
                                SQL.ExecuteNonQuery()
                            End If
                            Items.Clear()
                            AppendLog("Clear invalid minicross items (without supplier) finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If

                    ' Smaz starý košikove šropy
                    If CancelPending Then Exit Sub
                    If (Config.ClearShopBasket = True) Then
                        Try
                            AppendLog("Clear shop basket")
                            ReportProgress(RowsCount, RowsProcessed, "Clear shop basket")
                            RowsProcessed += 1
                            ' Only basket rows already linked to an order (ID_Objednavka > 0) and
                            ' inserted at least one month ago by the server clock are deleted.
                            ' Baskets without an order are kept regardless of age.
                            SQL.CommandText = "DELETE SHOP_Basket " &
                                              "WHERE ID_Objednavka > 0 And DateInserted <= DATEADD (MONTH ,-1, GetDate()) "
                            SQL.CommandTimeout = 150
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery()
                            AppendLog("Clear shop basket finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    ' Smaz staré loginy uzivatelu
                    If CancelPending Then Exit Sub
                    If (Config.ClearUserRightsHistory = True) Then
                        Try
                            AppendLog("Clear user rights history")
                            ReportProgress(RowsCount, RowsProcessed, "Clear user rights history")
                            RowsProcessed += 1
                            ' Deletes access-rights records dated three months or more before the
                            ' server's current time.
                            SQL.CommandText = "DELETE UZIVATELE_Opravneni_Pristupy " &
                                              "WHERE Datum <= DATEADD (MONTH ,-3, GetDate()) "
                            SQL.CommandTimeout = 150
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery()
                            AppendLog("Clear user rights history finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub
                    ' Smaz regulerni logy uzivatelu
                    If (Config.ClearUserLoginHistory = True) Then
                        Try
                            AppendLog("Clear user login history")
                            ReportProgress(RowsCount, RowsProcessed, "Clear user login history")
                            RowsProcessed += 1
                            ' Login records are kept for two years, measured on Datum_In against
                            ' the server clock.
                            SQL.CommandText = "DELETE UZIVATELE_Prihlaseni " &
                                              "WHERE Datum_In <= DATEADD (YEAR ,-2, GetDate()) "
                            SQL.CommandTimeout = 150
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery()
                            AppendLog("Clear user login history finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub
                    ' Smaz zmeny v datech
                    If (Config.ClearChangeLog = True) Then
                        Try
                            AppendLog("Clear change log")
                            ReportProgress(RowsCount, RowsProcessed, "Clear change log")
                            RowsProcessed += 1
                            ' Change-log rows older than one year by LogDate are deleted in a
                            ' single statement.
                            SQL.CommandText = "DELETE GLOBAL_ChangeLog " &
                                              " WHERE LogDate <= DATEADD (Year ,-1, GetDate()) "
                            SQL.CommandTimeout = 150
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery()
                            AppendLog("Clear change log finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If
                    If CancelPending Then Exit Sub
                    ' Smaz historii vyhledavani
                    If (Config.ClearManagerSearchHistory = True) Then
                        Try
                            AppendLog("Clear manager search history")
                            ReportProgress(RowsCount, RowsProcessed, "Clear manager search history")
                            RowsProcessed += 1
                            ' Search history uses the same three-month cutoff as the rights
                            ' history.
                            SQL.CommandText = "DELETE GLOBAL_ManagerSearchHistory " &
                                              "WHERE Datum <= DATEADD (MONTH ,-3, GetDate()) "
                            SQL.CommandTimeout = 150
                            Dim RowsDeleted As Integer = SQL.ExecuteNonQuery()
                            AppendLog("Clear manager search history finished (total " & RowsDeleted & " rows)")
                        Catch ex As Exception
                            AppendLogErr("Error " & ex.ToString & ")")
                        End Try
                    End If

                    ' Defragmentuj - Ciselniky
                    If CancelPending Then Exit Sub
                    If (Config.ReindexOther = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex lists")
                        RowsProcessed += 1
                        ' Lists base tables of the connected database whose names match the
                        ' prefix, in alphabetical order. The database name is embedded as a string
                        ' literal with single quotes doubled. In T-SQL LIKE, '_' matches any
                        ' single character, so 'a_Ciselnik%' also matches names with a different
                        ' second character.
                        SQL.CommandText = "Select" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'a_Ciselnik%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        ' Each listed table is passed to ReindexTable, which opens its own
                        ' command, catches its own errors and decides per index whether to act. A
                        ' failure on one table is logged and the loop continues with the next
                        ' table.
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    ' Defragmentuj - banky
                    If CancelPending Then Exit Sub
                    If (Config.ReindexOtherBank = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex banks")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'BANKA%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If
                    If CancelPending Then Exit Sub

                    ' Defragmentuj - kody
                    If (Config.ReindexCross = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex cross")
                        RowsProcessed += 1
                        ' The pattern blocks in this section differ only in the prefix, the
                        ' progress text and the timeout passed to ReindexTable. Most use a fixed
                        ' 300 seconds.
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'CROSS%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    ' Defragmentuj - doklady
                    If CancelPending Then Exit Sub
                    If (Config.ReindexDocuments = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex documents")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'DOKLADY%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ' Document tables use a configurable timeout instead of the fixed 300
                            ' seconds.
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), Config.ReindexDocumentsTimeout)
                        Loop
                    End If

                    ' Defragmentuj - doprava
                    If CancelPending Then Exit Sub
                    If (Config.ReindexTransport = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex transports")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'DOPRAVA%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    ' Defragmentuj - dms
                    If CancelPending Then Exit Sub
                    If (Config.ReindexFiles = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex DMS")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'FILES%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ' The file tables also take their timeout from configuration.
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), Config.ReindexFilesTimeout)
                        Loop
                    End If

                    ' Defragmentuj - global
                    If CancelPending Then Exit Sub
                    If (Config.ReindexGlobal = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex globals")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'GLOBAL%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    ' Defragmentuj - intrastat
                    If CancelPending Then Exit Sub
                    If (Config.ReindexIntrastat = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex intrastat")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'INTRASTAT%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    ' Defragmentuj - majetky
                    If CancelPending Then Exit Sub
                    If (Config.ReindexProperty = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex properties")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'MAJETEK%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    ' Defragmentuj - mobile
                    If CancelPending Then Exit Sub
                    If (Config.ReindexMobile = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex mobiles")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'MOBILE%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    If CancelPending Then Exit Sub
                    If (Config.ReindexNetcom = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex netcom")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'NETCOM%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    'Defragmentuj - objednavky
                    If CancelPending Then Exit Sub
                    If (Config.ReindexOrders = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex orders")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'OBJEDNAVKY%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ' The order tables use ReindexOrdersTimeout.
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), Config.ReindexOrdersTimeout)
                        Loop
                    End If

                    If CancelPending Then Exit Sub
                    If (Config.ReindexPrint = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex printing")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'PRINT%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    ' Defragmentuj - projekty
                    If CancelPending Then Exit Sub
                    If (Config.ReindexProject = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex project")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'PROJECT%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    ' Defragmentuj - obchod
                    If CancelPending Then Exit Sub
                    If (Config.ReindexShop = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex shop")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'SHOP%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 300)
                        Loop
                    End If

                    ' Defragmentuj - kontakty
                    If CancelPending Then Exit Sub
                    If (Config.ReindexPartners = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex partners")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'SYSTEM_Kontakty%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ' Partner tables get a fixed 3600-second timeout per ALTER statement,
                            ' the largest fixed value in this section.
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), 3600)
                        Loop
                    End If

                    ' Defragmentuj - ucto
                    If CancelPending Then Exit Sub
                    If (Config.ReindexAccounting = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex accounting")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'UCTO%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), Config.ReindexAccountingTimeout)
                        Loop
                    End If

                    ' Defragmentuj - sklad
                    If CancelPending Then Exit Sub
                    If (Config.ReindexWarehouse = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex warehouse")
                        RowsProcessed += 1
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			TABLE_NAME Like 'SKLAD%' " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), Config.ReindexWarehouseTimeout)
                        Loop
                    End If


                    If CancelPending Then Exit Sub
                    If (Config.ReindexExtensions = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Reindex extensions")
                        RowsProcessed += 1
                        ' Under LIKE rules, 'EXT_%' matches 'EXT' plus at least one more
                        ' character, and '_EXT_%' matches any single character followed by 'EXT'
                        ' and at least one more character.
                        SQL.CommandText = "SELECT" &
                                          "		TABLE_NAME " &
                                          "FROM" &
                                          "		INFORMATION_SCHEMA.TABLES " &
                                          "WHERE" &
                                          "		TABLE_TYPE = 'BASE TABLE' AND " &
                                          "			TABLE_CATALOG='" & Replace(SQL.Connection.Database, "'", "''") & "' and " &
                                          "			(TABLE_NAME Like 'EXT_%' OR TABLE_NAME Like '_EXT_%') " &
                                          "ORDER BY" &
                                          "	TABLE_NAME "
                        Do While SQL.Read
                            ' Extension tables take their timeout from ReindexWarehouseTimeout,
                            ' the same setting used by the warehouse tables.
                            ReindexTable(CStr(SQL.Reader("TABLE_NAME")), Config.ReindexWarehouseTimeout)
                        Loop
                    End If
                    ' Update statistiky
                    If CancelPending Then Exit Sub
                    If (Config.UpdateStatistics = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Updating statistics")
                        RowsProcessed += 1
                        ' Calls the overload that picks statistics by modification count and age
                        ' across all user tables.
                        StatisticsUpdate(Config.UpdateStatisticsOption)
                    End If
                    ' Smaž výjimky systémových trigger
                    If CancelPending Then Exit Sub
                    If (Config.ClearTriggerExceptions = True) Then
                        ReportProgress(RowsCount, RowsProcessed, "Trigger exceptions clearing")
                        RowsProcessed += 1
                        AppendLog("Clear trigger exceptions")
                        Dim RowsDeleted As Integer = 0
                        ' Deletes every row of GLOBAL_TriggerException without a filter. With no
                        ' inner Try, an error here is handled by the outer Catch.
                        SQL.CommandText = "DELETE GLOBAL_TriggerException  "
                        SQL.CommandTimeout = 90
                        RowsDeleted += SQL.ExecuteNonQuery
                        AppendLog("Clear trigger exceptions (total " & RowsDeleted & " rows)")

                    End If

                    ' Reached only when no step raised an exception to the outer Catch and no
                    ' cancel exited early.
                    AppendLog("Maintenance finished succesfull.")
                End Using
            End Using
        Catch ex As Exception
            ' Separates a failure from a cancel that surfaced as an exception. Only real failures
            ' go to the error logger. Either way, execution continues to the finalization below.
            If (Not CancelPending) Then
                AppendLogErr("Maintenance finished with error.")
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Else
                AppendLogErr("Maintenance aborted.")
            End If
        End Try
        ' Runs after normal completion or after an exception, but not after a cancel handled with
        ' Exit Sub. Killing sessions first lets the shrink steps run without competing
        ' connections.
        If Config.KillLocksBeforeShrink Then
            ReportProgress(RowsCount, RowsProcessed, "Finalize")
            RowsProcessed += 1
            SQLKillLocks()
        End If
        ' Log shrink runs before data shrink. Each helper catches and logs its own failure, so one
        ' failing shrink does not stop the other.
        If Config.AutoShrinkDB Then
            ReportProgress(RowsCount, RowsProcessed, "Finalize")
            RowsProcessed += 1
            SQLShrink()
        End If
        If Config.AutoShrinkDBData Then
            ReportProgress(RowsCount, RowsProcessed, "Finalize")
            RowsProcessed += 1
            SQLShrinkData()
        End If
        ' Forces the display to complete whatever value RowsProcessed reached. The short sleep
        ' holds the worker so the final state can be shown before Process returns.
        ReportProgress(100, 100, "Finished")
        Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>
    ''' Ends other sessions connected to the current database. Every error, including a timeout, is
    ''' swallowed without logging, so only success leaves a trace in the log.
    ''' </summary>
    Private Sub SQLKillLocks()
        Try
            Using SQL As New NSCore.SQLClient.SQLCommand
                System.Threading.Thread.Sleep(1000)
                SQL.CommandTimeout = 5
                ' Builds one string of 'kill <spid>;' statements from master..sysprocesses for the
                ' current database, skips this connection's own spid and any session running
                ' BACKUP DATABASE, then runs the string with exec. If no session matches, the
                ' string stays empty and exec does nothing.
                SQL.CommandText = "declare @kill varchar(8000) = ''" &
                  "select @kill=@kill+'kill '+convert(varchar(5),spid)+';' " &
                  "from master..sysprocesses " &
                  "where ltrim(rtrim(cmd)) != 'BACKUP DATABASE' AND dbid=db_id('" & Replace(SQL.Connection.Database, "'", "''") & "') " &
                  "and spid not in (select @@spid) ; exec (@kill) "
                ' The one-second pauses before and after give the server time to end the killed
                ' sessions before the next statement runs.
                SQL.ExecuteNonQuery(10)
                System.Threading.Thread.Sleep(1000)
                AppendLog("TSQL KillProcesses: Completed successfull")
            End Using
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shrinks the transaction log file of the current database using the configured shrink
    ''' timeout. Failures are logged and not rethrown.
    ''' </summary>
    Private Sub SQLShrink()
        Try
            Using SQL As New NSCore.SQLClient.SQLCommand
                ' Shrink LOG DB file
                SQL.CommandTimeout = Config.AutoShrinkDBTimeout
                ' The statement is wrapped in EXEC with a quoted string, so the database name has
                ' ']' doubled for the bracket identifier and then single quotes doubled for the
                ' literal. In sys.database_files, type 1 is the log file. With more than one log
                ' file, the scalar subquery returns several rows and the statement fails into the
                ' Catch.
                SQL.CommandText = "EXEC ( '" &
                "USE [" & Replace(Replace(SQL.Connection.Database, "]", "]]"), "'", "''") & "] ; " &
                "DECLARE @LogID int; " &
                "SET @LogID = (SELECT file_id FROM sys.database_files WHERE  type = 1) ; " &
                " DBCC SHRINKFILE(@LogID) " &
              "');"
                SQL.ExecuteNonQuery(3)
                AppendLog("TSQL Auto shrink database log: completed successfull")
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Same as SQLShrink, but targets the data file.
    ''' </summary>
    Private Sub SQLShrinkData()
        Try
            Using SQL As New NSCore.SQLClient.SQLCommand
                ' Shrink DATA DB file
                SQL.CommandTimeout = Config.AutoShrinkDBTimeout
                ' Type 0 in sys.database_files selects the data file. As above, more than one data
                ' file makes the SET subquery fail.
                SQL.CommandText = "EXEC ( '" &
                "USE [" & Replace(Replace(SQL.Connection.Database, "]", "]]"), "'", "''") & "] ; " &
                "DECLARE @DataID int; " &
                "SET @DataID = (SELECT file_id FROM sys.database_files WHERE  type = 0) ; " &
                " DBCC SHRINKFILE(@DataID) " &
              "');"
                SQL.ExecuteNonQuery(3)
                AppendLog("TSQL Auto shrink database data: completed successfull")
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Convenience overload that applies the method chosen in configuration to every table in the
    ''' reindex section.
    ''' </summary>
    Private Sub ReindexTable(ByVal Table As String, ByVal TimeoutSec As Integer)
        ReindexTable(Table, TimeoutSec, Config.IndexMaintenanceMethod)
    End Sub
    ''' <summary>
    ''' Selects what ReindexTable does with heavily fragmented indexes: rebuild them, or skip them
    ''' and only reorganize the moderately fragmented ones.
    ''' </summary>
    Public Enum IndexMaintenanceMethods
        Rebuild
        Reorganize
    End Enum
    ''' <summary>
    ''' Handles each index of one table according to its fragmentation percentage and the two
    ''' configured thresholds, logging every decision. Each ALTER uses TimeoutSec as its command
    ''' timeout. Any exception ends the work on this table, skips its remaining indexes, and is
    ''' logged with the timeout value. Errors do not propagate, so the caller moves on to the next
    ''' table.
    ''' </summary>
    Private Sub ReindexTable(ByVal Table As String, ByVal TimeoutSec As Integer, ByVal Method As IndexMaintenanceMethods)
        Try
            Using SQL As New NSCore.SQLClient.SQLCommand
                SQL.CommandTimeout = 300
                Dim StartTime As DateTime = DateTime.Now
                Dim StartTicks As Long = StartTime.Ticks
                ' The index list and fragmentation figures come from Database.Table.GetIndexes.
                ' Each index's action depends only on its IndexFragmentationPercent.
                Dim Indexes As List(Of TableIndex) = Database.Table.GetIndexes(Table)

                AppendLog("Reindexing table [" & Table & "] - Started (" & Indexes.Count & " indexes)")
                For Each Index As TableIndex In Indexes
                    ' A cancel returns from ReindexTable without the timing log. The caller's
                    ' table loop keeps calling ReindexTable, and each call logs its start and
                    ' returns at the first index, until Process checks CancelPending between
                    ' sections.
                    If CancelPending Then Exit Sub

                    Select Case Method
                        Case IndexMaintenanceMethods.Rebuild
                            ' With Minor 10 and Major 30, an index at 5% is skipped, one at 20% is
                            ' reorganized, and one at 45% is rebuilt. The boundaries are inclusive
                            ' on the lower side: exactly 10% reorganizes and exactly 30% rebuilds.
                            If Index.IndexFragmentationPercent < Config.ReindexFragmentationMinor Then
                                AppendLog("'---------- [" & Index.IndexName & "] - FRAGMENTATION LESS THAN Minor - System skipped the index.")
                            ElseIf Index.IndexFragmentationPercent >= Config.ReindexFragmentationMinor And Index.IndexFragmentationPercent < Config.ReindexFragmentationMajor Then
                                AppendLog("'---INFO--- [" & Index.IndexName & "] - FRAGMENTATION LESS THAN Major - System is trying to reorganize instead of full rebuild.")
                                AppendLog("'---------- REORGANIZE INDEX [" & Index.IndexName & " (" & Index.IndexFragmentationPercent & "%)] - Started")
                                SQL.CommandTimeout = TimeoutSec
                                SQL.CommandText = "ALTER INDEX [" & Replace(Index.IndexName, "]", "]]") & "] ON [" & Replace(Table, "]", "]]") & "] REORGANIZE"
                                SQL.ExecuteNonQuery(3)
                                AppendLog("'---OK----- REORGANIZE INDEX [" & Index.IndexName & " (" & Index.IndexFragmentationPercent & "%)] - Finished")
                            ElseIf Index.IndexFragmentationPercent >= Config.ReindexFragmentationMajor Then
                                AppendLog("'---------- FULL REBUILD INDEX [" & Index.IndexName & " (" & Index.IndexFragmentationPercent & "%)] - Started")
                                SQL.CommandTimeout = TimeoutSec
                                ' Rebuilds with a fill factor of 80. Index and table names are
                                ' bracket-quoted with ']' doubled.
                                SQL.CommandText = "ALTER INDEX [" & Replace(Index.IndexName, "]", "]]") & "] ON [" & Replace(Table, "]", "]]") & "] REBUILD WITH (FILLFACTOR = 80) "
                                SQL.ExecuteNonQuery(3)
                                AppendLog("'---OK----- FULL REBUILD INDEX [" & Index.IndexName & " (" & Index.IndexFragmentationPercent & "%)] - Finished")
                            End If
                        Case IndexMaintenanceMethods.Reorganize
                            If Index.IndexFragmentationPercent < Config.ReindexFragmentationMinor Then
                                AppendLog("'---------- [" & Index.IndexName & "] - FRAGMENTATION LESS THAN Minor - System skipped the index.")
                            ElseIf Index.IndexFragmentationPercent >= Config.ReindexFragmentationMinor And Index.IndexFragmentationPercent < Config.ReindexFragmentationMajor Then
                                AppendLog("'---OK----- REORGANIZE INDEX [" & Index.IndexName & " (" & Index.IndexFragmentationPercent & "%)] - Started")
                                SQL.CommandTimeout = TimeoutSec
                                SQL.CommandText = "ALTER INDEX [" & Replace(Index.IndexName, "]", "]]") & "] ON [" & Replace(Table, "]", "]]") & "] REORGANIZE"
                                SQL.ExecuteNonQuery(3)
                                AppendLog("'---OK----- REORGANIZE INDEX [" & Index.IndexName & " (" & Index.IndexFragmentationPercent & "%)] - Finished")
                            ElseIf Index.IndexFragmentationPercent >= Config.ReindexFragmentationMajor Then
                                ' In Reorganize mode, indexes at or above the Major threshold are
                                ' only logged and left unchanged.
                                AppendLog("'---SKIP--- [" & Index.IndexName & "] - FRAGMENTATION MORE THAN Major - System skip index. Use full rebuild instead.")
                            End If
                    End Select
                Next
                StartTime = DateTime.Now
                ' The elapsed time is the tick difference from the start, so it covers fetching
                ' the index list as well as every ALTER.
                Dim IntervalTime As TimeSpan = New TimeSpan(StartTime.Ticks - StartTicks)

                ' Formats hours, minutes, seconds and milliseconds, each padded to at least two
                ' digits. For 1 h 2 min 3.045 s the result is "01:02:03:45". Hours is the hours
                ' component, so any whole days are not shown.
                Dim Duration As String = IntervalTime.Hours.ToString("#00") & ":" & IntervalTime.Minutes.ToString("#00") & ":" & IntervalTime.Seconds.ToString("#00") & ":" & IntervalTime.Milliseconds.ToString("#00")
                AppendLog("Reindexing table [" & Table & "] - Result OK, time: " & Duration)

            End Using

        Catch ex As Exception
            ' Only the message is logged, not the stack trace, together with the timeout that
            ' applied.
            AppendLogErr("Reindexing table [" & Table & "] - Result ERROR (timeout " & TimeoutSec & " sec.), " & ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Selects statistics on user tables from sys.sysindexes that have at least 10 row
    ''' modifications and were last updated two or more hours ago, then updates each one with the
    ''' mode from Config.UpdateStatisticsOption. Statistics with a NULL STATS_DATE fail the date
    ''' comparison and are not selected.
    ''' </summary>
    Public Sub StatisticsUpdate(ByVal Options As UpdateStatisticsOptions)
        Try
            Using SQL As New NSCore.SQLClient.SQLCommand
                SQL.CommandTimeout = 300
                SQL.CommandText = "SELECT     OBJECT_NAME(id) as TableName , "
                SQL.CommandText &= "           name as StatName  "
                SQL.CommandText &= "FROM       sys.sysindexes with (nolock) "
                SQL.CommandText &= "WHERE      id IN (SELECT object_id FROM sys.tables with (nolock)) "
                SQL.CommandText &= "           And rowmodctr>=10 "
                SQL.CommandText &= "           And STATS_DATE(id, indid)<=DATEADD(HOUR,-2,GETDATE()) "
                Do While SQL.Read
                    If CancelPending Then Exit Sub
                    ' The three-argument overload catches and logs its own errors, so one failing
                    ' statistic does not stop the rest. Missing columns read as an empty string.
                    StatisticsUpdate(CStr(SQL.Reader("TableName", "")), CStr(SQL.Reader("StatName", "")), Config.UpdateStatisticsOption)
                Loop
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Updates every statistic of the named table, with no modification-count or age filter, using
    ''' the Options argument. The table name is embedded as a literal with single quotes doubled.
    ''' </summary>
    Public Sub StatisticsUpdateEnforced(ByVal Table As String, ByVal Options As UpdateStatisticsOptions)
        Try
            Using SQL As New NSCore.SQLClient.SQLCommand
                SQL.CommandTimeout = 300
                SQL.CommandText = "SELECT       OBJECT_NAME(id) as TableName , "
                SQL.CommandText &= "             name as StatName  "
                SQL.CommandText &= "FROM         sys.sysindexes with (nolock) "
                SQL.CommandText &= "WHERE        id IN (SELECT object_id FROM sys.tables with (nolock)) "
                SQL.CommandText &= "             And OBJECT_NAME(id) = '" & Replace(Table, "'", "''") & "'"
                Do While SQL.Read
                    If CancelPending Then Exit Sub
                    StatisticsUpdate(CStr(SQL.Reader("TableName", "")), CStr(SQL.Reader("StatName", "")), Options)
                Loop
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Same filter as the parameterless-table overload, at least 10 modifications and at least two
    ''' hours old, but limited to the named table. It updates with the configured option.
    ''' </summary>
    Public Sub StatisticsUpdateNecessary(ByVal Table As String, ByVal Options As UpdateStatisticsOptions)
        Try
            Using SQL As New NSCore.SQLClient.SQLCommand
                SQL.CommandTimeout = 300
                SQL.CommandText = "SELECT       OBJECT_NAME(id) as TableName , "
                SQL.CommandText &= "             name as StatName  "
                SQL.CommandText &= "FROM         sys.sysindexes with (nolock) "
                SQL.CommandText &= "WHERE        id IN (SELECT object_id FROM sys.tables with (nolock)) "
                SQL.CommandText &= "             And OBJECT_NAME(id) = '" & Replace(Table, "'", "''") & "'"
                SQL.CommandText &= "           And rowmodctr>=10 "
                SQL.CommandText &= "           And STATS_DATE(id, indid)<=DATEADD(HOUR,-2,GETDATE()) "
                Do While SQL.Read
                    If CancelPending Then Exit Sub
                    StatisticsUpdate(CStr(SQL.Reader("TableName", "")), CStr(SQL.Reader("StatName", "")), Config.UpdateStatisticsOption)
                Loop
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------
    ' StatisticsUpdate
    ' Update or create statistics on table
    '------------------------------------------------------------------------------------------------------
    Public Sub StatisticsUpdate(ByVal Table As String, ByVal Statistic As String, ByVal Options As UpdateStatisticsOptions)
        ' Updates one named statistic and logs start, success and elapsed time. Names are
        ' bracket-quoted with ']' doubled. A failure is logged with the table and statistic names
        ' and is not rethrown, so the loops that call this keep going.
        Try
            Using SQL As New NSCore.SQLClient.SQLCommand
                SQL.CommandTimeout = 300
                Dim StartTime As DateTime = DateTime.Now
                Dim StartTicks As Long = StartTime.Ticks
                AppendLog("'-- UPDATE STATISTIC [" & Table & "][" & Statistic & "] - Started")
                ' Default lets the server choose the sample, FULLSCAN reads every row, and the
                ' sampled option reads 10 percent of the rows.
                Select Case Options
                    Case UpdateStatisticsOptions._DEFAULT
                        SQL.CommandText = "UPDATE STATISTICS [" & Replace(Table, "]", "]]") & "] [" & Replace(Statistic, "]", "]]") & "] "
                    Case UpdateStatisticsOptions._FULLSCAN
                        SQL.CommandText = "UPDATE STATISTICS [" & Replace(Table, "]", "]]") & "] [" & Replace(Statistic, "]", "]]") & "] WITH FULLSCAN "
                    Case UpdateStatisticsOptions._SAMPLED
                        SQL.CommandText = "UPDATE STATISTICS [" & Replace(Table, "]", "]]") & "] [" & Replace(Statistic, "]", "]]") & "] WITH SAMPLE 10 percent "
                End Select
                ' Runs only after the CommandText for the chosen mode has been built.
                SQL.ExecuteNonQuery(5)
                AppendLog("'-- OK----- STATISTIC UPDATED ON [" & Table & "][" & Statistic & "] ")

                StartTime = DateTime.Now
                Dim IntervalTime As TimeSpan = New TimeSpan(StartTime.Ticks - StartTicks)

                ' Same duration format as in ReindexTable: hours, minutes, seconds and
                ' milliseconds, each padded to at least two digits.
                Dim Duration As String = IntervalTime.Hours.ToString("#00") & ":" & IntervalTime.Minutes.ToString("#00") & ":" & IntervalTime.Seconds.ToString("#00") & ":" & IntervalTime.Milliseconds.ToString("#00")
                AppendLog("Time spent: " & Duration)
            End Using
        Catch ex As Exception
            AppendLogErr("UPDATE STATISTIC [" & Table & "][" & Statistic & "] - Result ERROR , " & ex.Message.ToString)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------
    ' StasticsClear
    ' Delete statistics on table
    '------------------------------------------------------------------------------------------------------
    Public Sub StasticsClear(ByVal Table As String)
        Try
            Using SQL As New NSCore.SQLClient.SQLCommand
                SQL.CommandTimeout = 300
                ' Finds statistics on the named table with at least 10 modifications, last updated
                ' 24 hours ago or more, and groupid 0, then drops each one through StatisticDrop.
                ' A cancel stops the loop between drops.
                SQL.CommandText = "SELECT  OBJECT_NAME(id) as TableName , name as StatName  FROM sys.sysindexes with (nolock) WHERE STATS_DATE(id, indid)<=DATEADD(HOUR,-24,GETDATE()) AND rowmodctr>=10 AND id IN (SELECT object_id FROM sys.tables with (nolock)) "
                SQL.CommandText &= " and groupid =0 "
                SQL.CommandText &= "and OBJECT_NAME(id) = '" & Replace(Table, "'", "''") & "' "
                Do While SQL.Read
                    If CancelPending Then Exit Sub
                    StatisticDrop(CStr(SQL.Reader("TableName", "")), CStr(SQL.Reader("StatName", "")))
                Loop
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Drops a single statistic using the two-part name [table].[statistic], with ']' doubled in
    ''' both parts. Errors are logged per statistic and are not rethrown.
    ''' </summary>
    Private Sub StatisticDrop(ByVal TableName As String, ByVal StatName As String)
        Try
            Using SQL As New NSCore.SQLClient.SQLCommand
                SQL.CommandTimeout = 300
                ' The two-part name is the form DROP STATISTICS requires.
                SQL.CommandText = "DROP STATISTICS [" & Replace(TableName, "]", "]]") & "].[" & Replace(StatName, "]", "]]") & "]"
                SQL.ExecuteNonQuery(5)
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
End Namespace
