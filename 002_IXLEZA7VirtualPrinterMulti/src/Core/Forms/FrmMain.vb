Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports IXLEZA._7.VirtualPrinterMulti.Core.Forms.Settings
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings
Imports Ixleza.ERP.Printing.VirtualPrint

Namespace Core.Forms
''' <summary>
''' The main window: the connection profiles, added and edited in frmSQLConEdit (its OK saves the
''' settings file), and the printer mappings of the selected profile, where a report gets a local
''' printer and can be previewed. The print spoolers of the active profiles run while the window is
''' open.
''' </summary>
Public Class FrmMain
    Inherits Form

    ''' <summary>
    ''' Single-select list of the profiles; each item's Tag holds the profile's GUID, which
    ''' SelectedConnection looks up. HideSelection False keeps the row marked while a button has
    ''' focus.
    ''' </summary>
    Private ReadOnly lvConnections As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .HideSelection = False, .MultiSelect = False}
    ''' <summary>
    ''' Mappings of the selected profile; each item's Tag holds the report ID that SelectedMapping
    ''' uses as the key.
    ''' </summary>
    Private ReadOnly lvMappings As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .HideSelection = False, .MultiSelect = False}
    ''' <summary>
    ''' Filled by ShowPrinters with the local printers; SetPrinter stores the chosen entry's display
    ''' text.
    ''' </summary>
    Private ReadOnly cboPrinter As New UltraComboEditor With {.Location = New Point(80, 10), .Width = 330}
    Private ReadOnly btnAdd As New UltraButton With {.Text = "Přidat", .Location = New Point(8, 8), .Size = New Size(95, 23)}
    Private ReadOnly btnEdit As New UltraButton With {.Text = "Upravit", .Location = New Point(8, 37), .Size = New Size(95, 23)}
    Private ReadOnly btnSetPrinter As New UltraButton With {.Text = "Uložit mapování", .Location = New Point(420, 9), .Size = New Size(120, 23)}
    Private ReadOnly btnPreview As New UltraButton With {.Text = "Náhled", .Location = New Point(550, 9), .Size = New Size(95, 23)}
    ''' <summary>
    ''' One spooler for each active profile, held so StopSpoolers can stop exactly the ones
    ''' StartSpoolers created.
    ''' </summary>
    Private ReadOnly iSpoolers As New List(Of PrintSpooler)

    Public Sub New()
        Text = "IXLEZA 7 Virtual Printer Multi"
        Size = New Size(880, 620)
        StartPosition = FormStartPosition.CenterScreen

        lvConnections.Columns.Add("Název", 250)
        lvConnections.Columns.Add("SQL Server", 200)
        lvConnections.Columns.Add("Databáze", 170)
        lvConnections.Columns.Add("Stav", 100)
        lvMappings.Columns.Add("ID", 60)
        lvMappings.Columns.Add("Sestava", 300)
        lvMappings.Columns.Add("Tiskárna", 300)
        lvMappings.Columns.Add("Text", 80)

        Dim connectionButtons As New Panel With {.Dock = DockStyle.Right, .Width = 112}
        connectionButtons.Controls.AddRange({btnAdd, btnEdit})
        Dim connections As New GroupBox With {.Text = "Připojení", .Dock = DockStyle.Top, .Height = 200}
        ' WinForms docks the last-added control first, so the button panel takes the right edge
        ' and the list fills the rest.
        connections.Controls.AddRange({lvConnections, connectionButtons})

        Dim printerPanel As New Panel With {.Dock = DockStyle.Bottom, .Height = 42}
        printerPanel.Controls.AddRange({New Label With {.Text = "Tiskárna :", .Location = New Point(8, 13), .AutoSize = True}, cboPrinter, btnSetPrinter, btnPreview})
        Dim mappings As New GroupBox With {.Text = "Mapování sestav na tiskárny", .Dock = DockStyle.Fill}
        mappings.Controls.AddRange({lvMappings, printerPanel})

        ' Docking runs from the last control added, so the caption takes the top edge, the
        ' connections group docks under it, and the mappings group fills what remains.
        Controls.AddRange({mappings, connections, New AXCaption With {.Dock = DockStyle.Top, .Height = 75, .BackColor = Color.White,
            .Caption = "Virtuální tiskárna " & UI.VirtualPrinterName, .Description = "Tiskové úlohy připojených databází na místních tiskárnách",
            .Image = Global.IXLEZA._7.VirtualPrinterMulti.My.Resources.Resources.gtk_connect48}})

        ' A new profile gets a fresh upper-case GUID and opens the editor in add mode.
        AddHandler btnAdd.Click, Sub() EditConnection(Guid.NewGuid.ToString.ToUpper, True)
        ' Editing needs a selected profile; with none, the click does nothing.
        AddHandler btnEdit.Click, Sub() If SelectedConnection() IsNot Nothing Then EditConnection(SelectedConnection.GUID, False)
        AddHandler lvConnections.DoubleClick, Sub() If SelectedConnection() IsNot Nothing Then EditConnection(SelectedConnection.GUID, False)
        ' Changing the profile rebuilds the mapping list, and changing the mapping reselects its
        ' printer in the combo.
        AddHandler lvConnections.SelectedIndexChanged, Sub() ShowMappings()
        AddHandler lvMappings.SelectedIndexChanged, Sub() ShowPrinters()
        AddHandler btnSetPrinter.Click, Sub() SetPrinter()
        AddHandler btnPreview.Click, Sub() Preview()
        ' Stopping the spoolers on close keeps their timers from firing after the window is gone.
        AddHandler FormClosing, Sub() StopSpoolers()

        ' Order matters: the lists are filled first, then the spoolers start on the loaded
        ' profiles.
        ShowConnections()
        ShowPrinters()
        StartSpoolers()
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row is selected; otherwise the profile is looked up by the GUID
    ''' stored in the row's Tag.
    ''' </summary>
    Private Function SelectedConnection() As IxlezaConnection
        If lvConnections.SelectedItems.Count = 0 Then Return Nothing
        Return Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(CStr(lvConnections.SelectedItems(0).Tag))
    End Function

    ''' <summary>
    ''' Returns Nothing unless a profile and a mapping row are both selected; the mapping is found
    ''' by the report ID in the row's Tag.
    ''' </summary>
    Private Function SelectedMapping() As Mapping
        If SelectedConnection() Is Nothing OrElse lvMappings.SelectedItems.Count = 0 Then Return Nothing
        Return SelectedConnection.PrinterMappings(CInt(lvMappings.SelectedItems(0).Tag))
    End Function

    Private Sub ShowConnections()
        lvConnections.Items.Clear()
        For Each con As IxlezaConnection In Current.ServerSettings.IxlezaConnections
            ' The server column joins server and port, e.g. "srv" and 1433 give "srv,1433".
            lvConnections.Items.Add(New ListViewItem({con.Nazev, con.SQLServer & "," & con.SQLPort, con.SQLDatabase, If(con.Neaktivni, "Neaktivní", "Aktivní")}) With {.Tag = con.GUID})
        Next
        ' Clearing the list drops the selection, so this call empties the mapping list.
        ShowMappings()
    End Sub

    Private Sub ShowMappings()
        lvMappings.Items.Clear()
        If SelectedConnection() Is Nothing Then Exit Sub
        For Each map As KeyValuePair(Of String, Mapping) In SelectedConnection.PrinterMappings.Col
            ' Text output is shown as "Ano" or "Ne". The report ID goes into Tag for
            ' SelectedMapping.
            lvMappings.Items.Add(New ListViewItem({CStr(map.Value.IDReport), map.Value.ReportName, map.Value.LocalPrinter, If(map.Value.GenerateTextOutput, "Ano", "Ne")}) With {.Tag = map.Value.IDReport})
        Next
    End Sub

    ''' <summary>
    ''' Lists the local printers, the selected mapping's printer chosen. With no printer installed
    ''' the list stays empty.
    ''' </summary>
    Private Sub ShowPrinters()
        ' With no installed printer, the combo is left as it is.
        If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then Exit Sub
        ' Preselects the mapping's printer, or passes "" when no mapping is selected.
        Print.GetLocalPrintersList(cboPrinter, If(SelectedMapping() Is Nothing, "", SelectedMapping.LocalPrinter))
    End Sub

    Private Sub SetPrinter()
        ' Needs both a selected mapping and a printer chosen in the combo.
        If SelectedMapping() Is Nothing OrElse cboPrinter.SelectedIndex < 0 Then Exit Sub
        SelectedMapping.LocalPrinter = cboPrinter.Items(cboPrinter.SelectedIndex).DisplayText
        ' The mappings are saved for the whole profile, then the list is redrawn so the new
        ' printer shows; the redraw clears the selection.
        UI.SavePrinterMappings(SelectedConnection)
        ShowMappings()
    End Sub

    ''' <summary>
    ''' Shows the selected report with its test query (QryType.Testovaci), as text when its mapping
    ''' prints text. A failure, such as no database, is logged and shown.
    ''' </summary>
    Private Sub Preview()
        If SelectedMapping() Is Nothing Then Exit Sub
        Try
            ' Text mappings go to the text preview and the others to the report preview. Both get
            ' empty query strings and the test query type.
            If SelectedMapping.GenerateTextOutput Then
                Print.PrintPreviewText(SelectedMapping.IDReport, SelectedMapping.ReportName, "", "", "", "", "", QryType.Testovaci, SelectedConnection)
            Else
                Print.PrintPreview(SelectedMapping.IDReport, SelectedMapping.ReportName, "", "", "", "", "", QryType.Testovaci, SelectedConnection)
            End If
        Catch ex As Exception
            ' The log line names the profile and the report ID, so a failure can be traced per
            ' database.
            ErrorLogger.Log(SelectedConnection.Nazev & " : preview of report " & SelectedMapping.IDReport & " failed : " & ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub EditConnection(ByVal GUID As String, ByVal AddNewMode As Boolean)
        Using editor As New frmSQLConEdit(GUID, AddNewMode)
            ' Cancel returns before anything is saved; leaving inside Using still disposes the
            ' editor.
            If editor.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        End Using
        ' The settings are saved before the spoolers restart, so the restarted spoolers run on the
        ' edited profiles.
        Current.ServerSettings.Save()
        ' The old spoolers are stopped first; otherwise StartSpoolers would add a second spooler
        ' for each profile beside the running one.
        StopSpoolers()
        ' The lookup uses the upper-case GUID, matching how new GUIDs are created.
        UI.LoadConnectionFiles(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(GUID.ToUpper))
        ShowConnections()
        StartSpoolers()
    End Sub

    Private Sub StartSpoolers()
        ' Only profiles whose Neaktivni flag is not set get a spooler.
        For Each con As IxlezaConnection In Current.ServerSettings.IxlezaConnections.Where(Function(c) Not c.Neaktivni)
            Dim spooler As New PrintSpooler(con)
            iSpoolers.Add(spooler)
            spooler.Start()
        Next
    End Sub

    Private Sub StopSpoolers()
        For Each spooler As PrintSpooler In iSpoolers
            spooler.Stop()
        Next
        ' Clearing the list lets the next StartSpoolers begin from empty, so the list does not
        ' keep stopped spoolers.
        iSpoolers.Clear()
    End Sub
End Class
End Namespace
