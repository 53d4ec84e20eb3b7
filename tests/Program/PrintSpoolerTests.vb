Imports System.Net
Imports System.Net.Sockets
Imports IXLEZA._7.VirtualPrinterMulti
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings
Imports Ixleza.ERP.Printing.VirtualPrint

Public Class PrintSpoolerTests

    <Fact>
    Public Sub WithNoDatabaseThePassLogsItsFailuresAndKeepsTheMappingsFile()
        ' A free port is reserved and then released, so any connection to it is refused at once
        ' rather than timing out.
        Dim closed As New TcpListener(IPAddress.Loopback, 0)
        closed.Start()
        Dim port As Integer = CType(closed.LocalEndpoint, IPEndPoint).Port
        closed.Stop()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "h10spool_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        ' Settings and Error.log go to the fresh temp folder, isolating this run.
        UI.LoadSettings(folder)
        Dim con As New IxlezaConnection With {.GUID = "G3", .Nazev = "NoServer", .SQLServer = "localhost", .SQLPort = port, .SQLDatabase = "x", .SQLUser = "u"}
        Dim saved As New Mappings(Controler.NullDate)
        saved.Add(New Mapping(12, "Faktura", "PDF", False, False, "", 0, 0, "", False, False, "", 0, 0))
        Directory.CreateDirectory(UI.ConnectionFolder("G3"))
        ' The mappings file is written into the connection's folder before LoadConnectionFiles
        ' reads it into con.
        Print.SavePrinterMappings(UI.MappingsFile("G3"), saved, "VP1", Nothing)
        UI.LoadConnectionFiles(con)
        ' This snapshot lets the test check that the failed pass leaves the file byte-for-byte
        ' unchanged.
        Dim fileText As String = File.ReadAllText(UI.MappingsFile("G3"))

        Call New PrintSpooler(con).ProcessPending()

        Dim log As String = File.ReadAllText(Path.Combine(folder, "Error.log"))
        ' Each failure is logged under the connection's Nazev, one line for mappings and one for
        ' print jobs.
        Assert.Contains("NoServer : printer mappings not read", log)
        Assert.Contains("NoServer : print jobs not read", log)
        ' The mappings loaded from the file stay in memory after the database read fails.
        Assert.Equal("PDF", con.PrinterMappings(12).LocalPrinter)
        Assert.Equal(fileText, File.ReadAllText(UI.MappingsFile("G3")))
        Directory.Delete(folder, True)
    End Sub

End Class
