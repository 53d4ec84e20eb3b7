' Runs as a background worker that cancels open items on orders older than a configured age,
' either for one supplier or for inter-branch orders from one source branch. ProcessBackOrders
' creates it with a BackOrdersConfiguration. Process then computes a cutoff date, logs the
' settings, and collects the matching item IDs in one query. It cancels each item through
' OrderItem.Cancel and logs the outcome using the OrderBase and OrderItem text lookups. The cancel
' flag is checked once per item, and any exception ends the run after being logged.
Option Explicit On
Option Strict On

Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Processing
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Documents.Orders.Supplier
Imports Ixleza.ERP.Documents.Internal
Imports Ixleza.ERP.Catalogs.Items

Namespace Documents.Orders.Supplier

    Public Class BackOrders

        Inherits AsyncWorker

        Private Config As BackOrdersConfiguration

        Public Sub New(cfg As BackOrdersConfiguration)
            MyBase.New(True, Culture.Translation.Translator.TranslateObject("Rušení objednávek k dodavateli"), True, PerformanceImpact.low)
            Me.Config = cfg
        End Sub

        Protected Overrides Sub Process()

            Try

                ' The cutoff is now minus OffsetDays days and OffsetHours hours; for example, 2
                ' days and 6 hours give a point 54 hours back. Negative settings move it into the
                ' future. Formatting and re-parsing with CDate drops whatever FormatDate leaves
                ' out.
                Dim dt As Date = Date.Now
                dt = dt.AddDays(Config.OffsetDays * -1)
                Dim dtCheck As Date = CDate(dt.AddHours(Config.OffsetHours * -1).FormatDate())

                AppendLog("Processing supplier: " & Partners.Suppliers.Supplier.SupplierShort(Config.IDSupplier) & " | " & Partners.Partner.Name(Me.Config.IDSupplier))
                AppendLog("Processing older than: " & dtCheck.FormatDate())
                AppendLog("------------------------")
                AppendLog("Configuration: ")
                ' An IDBranch of 0 or below means no branch filter, which matches the condition
                ' added to the SQL below.
                If Config.IDBranch > 0 Then
                    AppendLog("	Order limited to branch: " & Company.Branch.Nazev(Config.IDBranch, True))
                Else
                    AppendLog("	Order limited to branch: unlimited")
                End If

                Select Case Config.BackOrderType
                    Case BackOrdersConfiguration.BackOrderTypes.common
                        AppendLog("	Order to the supplier: " & Partners.Partner.Name(Config.IDSupplier))
                    Case BackOrdersConfiguration.BackOrderTypes.internal
                        AppendLog("	Order to the branch: " & Company.Branch.Nazev(Config.InternalOrderSourceBranch, True))
                End Select

                AppendLog("------------------------")

                Using sc As New SQLCommand

                    Dim sql As String = ""
                    ' Because the WHERE clause tests an Items column, orders without items produce
                    ' NULL there and fail the > 0 test, so only rows with real items and an
                    ' unpaired quantity are returned.
                    sql &= vbNewLine & "SELECT     Items.ID as IDItem "
                    sql &= vbNewLine & "FROM       OBJEDNAVKY Orders with (nolock) "
                    sql &= vbNewLine & "           LEFT JOIN "
                    sql &= vbNewLine & "           OBJEDNAVKY_Polozky Items with (nolock) ON Orders.ID=Items.ID_Objednavka "
                    sql &= vbNewLine & ""
                    sql &= vbNewLine & ""
                    sql &= vbNewLine & "WHERE      Items.CF_SP_UnpairedQTY > 0.0  "
                    If Config.IDBranch > 0 Then
                        sql &= vbNewLine & "   And ID_Stredisko=" & Config.IDBranch
                    End If

                    ' The common type keeps non-inter-warehouse orders (Meziskladova 0 or NULL)
                    ' placed with the configured supplier. The internal type keeps inter-warehouse
                    ' orders from the configured source branch.
                    Select Case Config.BackOrderType
                        Case BackOrdersConfiguration.BackOrderTypes.common
                            sql &= vbNewLine & "   And isnull(Meziskladova,0)=0 "
                            sql &= vbNewLine & "   And Orders.ID_Kontakt=" & Config.IDSupplier & "  "
                        Case BackOrdersConfiguration.BackOrderTypes.internal
                            sql &= vbNewLine & "   And isnull(Meziskladova,0)=1 "
                            sql &= vbNewLine & "   And Orders.ID_StrediskoZdroj=" & Config.InternalOrderSourceBranch
                    End Select
                    sql &= vbNewLine & "           And Orders.ID_Typ=" & 2 & " "
                    ' The cutoff is sent as a DateTime parameter, so orders dated exactly at the
                    ' cutoff are included.
                    sql &= vbNewLine & "           And Orders.Datum <= " & sc.AddParameter("Datum", SqlDbType.DateTime, dtCheck) & " "
                    sc.CommandText = sql

                    Dim lItems As List(Of Integer) = sc.ExecuteList("IDItem")

                    AppendLog("Processing: " & lItems.Count & " items in total.")

                    Dim iter As Integer = 0
                    For Each iID As Integer In lItems

                        ' Progress is reported before the counter is incremented, so the first
                        ' report shows 0 of Count. A pending cancel stops the loop before the next
                        ' item is touched, and items already cancelled stay cancelled.
                        ReportProgress(lItems.Count, iter, "Rušení položek")
                        iter += 1
                        If Me.CancelPending Then Exit For

                        ' Cancel returns False only when its own UPDATE threw. Either way, both
                        ' log lines run two more queries, one for the order text and one for the
                        ' item text.
                        If OrderItem.Cancel(iID) Then
                            AppendLog("Item: " & OrderBase.Text(OrderItem.IDObjednavka(iID), True, False) & ", " & OrderItem.Text(iID) & " (ID=" & iID & ") has been canceled.")
                        Else
                            AppendLog("Item: " & OrderBase.Text(OrderItem.IDObjednavka(iID), True, False) & ", " & OrderItem.Text(iID) & " (ID=" & iID & ") couldn't been canceled.")
                        End If

                    Next

                End Using

            Catch ex As Exception
                ' An exception anywhere skips all remaining items; earlier cancellations are not
                ' rolled back.
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            End Try

        End Sub


    End Class


End Namespace
