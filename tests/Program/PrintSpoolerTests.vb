Imports System.Net
Imports System.Net.Sockets
Imports IXLEZA._7.VirtualPrinterMulti
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings

Public Class PrintSpoolerTests

    <Fact>
    Public Sub WithNoDatabaseThePassLogsTheFailureAndReturns()
        Dim closed As New TcpListener(IPAddress.Loopback, 0)
        closed.Start()
        Dim port As Integer = CType(closed.LocalEndpoint, IPEndPoint).Port
        closed.Stop()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "h10spool_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        UI.LoadSettings(folder)
        Dim con As New IxlezaConnection With {.GUID = "G3", .Nazev = "NoServer", .SQLServer = "localhost", .SQLPort = port, .SQLDatabase = "x", .SQLUser = "u"}

        Call New PrintSpooler(con).ProcessPending()

        Assert.Contains("NoServer : print jobs not read", File.ReadAllText(Path.Combine(folder, "Error.log")))
        Directory.Delete(folder, True)
    End Sub

End Class
