Imports IXLEZA._7.VirtualPrinterMulti
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings

Public Class ProgramStartTests

    <Fact>
    Public Sub SavedConnectionIsListedAgainAfterRestart()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "h10start_" & Guid.NewGuid.ToString("N"))
        ' A fresh folder starts with no connections. Later calls reload whatever Save wrote there.
        UI.LoadSettings(folder)
        Assert.Empty(Current.ServerSettings.IxlezaConnections)
        Current.ServerSettings.IxlezaConnections.Add(New IxlezaConnection With {.GUID = "G1", .Nazev = "Sklad", .SQLServer = "db", .SQLPort = 1500, .TopSelect = -1})
        Current.ServerSettings.Save()

        ' Reloading replaces Current.ServerSettings with what was read from disk, so the checks
        ' below see persisted values only.
        UI.LoadSettings(folder)
        Dim con As IxlezaConnection = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey("G1")
        Assert.Equal("Sklad", con.Nazev)
        ' SQLPort comes back as Con_SQLServerPort.
        Assert.Equal(1500, con.Con_SQLServerPort)
        Assert.Equal(-1, con.TopSelect)
        ' After the reload, a folder exists for the saved connection.
        Assert.True(Directory.Exists(UI.ConnectionFolder("G1")))

        Current.ServerSettings.IxlezaConnections.Remove("G1")
        Current.ServerSettings.Save()
        ' The removal is persisted too, so the key is gone after the next load.
        UI.LoadSettings(folder)
        Assert.Null(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey("G1"))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub CachedReportDefinitionsKeepTheirDateOverARestart()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "h10defs_" & Guid.NewGuid.ToString("N"))
        UI.LoadSettings(folder)
        Current.ServerSettings.IxlezaConnections.Add(New IxlezaConnection With {.GUID = "G2"})
        Current.ServerSettings.Save()
        UI.LoadSettings(folder)
        Dim stamp As New Date(2024, 5, 6, 7, 8, 9)
        ' The definition is added only in memory. SaveReportDefinitions writes the list for
        ' connection G2.
        Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey("G2").ReportDefinitions.Add(New ReportDefinition(7, stamp))
        UI.SaveReportDefinitions("G2")

        UI.LoadSettings(folder)
        Dim definitions As ReportDefinitions = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey("G2").ReportDefinitions
        Assert.True(definitions.Contains(7))
        ' The timestamp survives the restart exactly, to the second.
        Assert.Equal(stamp, definitions.ItembyIDReport(7).TimeStamp)
        Assert.False(definitions.Contains(8))
        Directory.Delete(folder, True)
    End Sub

End Class
