Imports System.Threading
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings
Imports Ixleza.ERP.Printing.VirtualPrint

Namespace Core
''' <summary>
''' The print loop of one connection. Every few seconds it takes up to TopSelect waiting jobs of
''' this virtual printer from NETCOM_PrintSpooler_Virtual (Database/NETCOM_PrintSpooler_Virtual.sql)
''' and prints each through Print.PrintReport on the printer, and with the options, of the report's
''' mapping. A printed job gets Status 1. A failing job is tried PrintRepeatCount times in all,
''' PrintRepeatSleepTime seconds apart, and then gets Status 2 with the error. Every failure is
''' logged through ErrorLogger, and the loop keeps running.
''' </summary>
Public Class PrintSpooler
    Public Const Interval As Integer = 5000

    Private ReadOnly iConnection As IxlezaConnection
    Private ReadOnly iTimer As Timer
    Private iStopped As Boolean = False

    Public Sub New(ByVal Ixleza As IxlezaConnection)
        iConnection = Ixleza
        iTimer = New Timer(AddressOf Tick, Nothing, Timeout.Infinite, Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Starts the profile's SSL tunnel first when it uses one, then the loop.
    ''' </summary>
    Public Sub Start()
        If iConnection.SQLUseIxlezaSSL AndAlso iConnection.SSLTunnel Is Nothing Then StartTunnel()
        iTimer.Change(0, Timeout.Infinite)
    End Sub

    Public Sub [Stop]()
        iStopped = True
        iTimer.Change(Timeout.Infinite, Timeout.Infinite)
    End Sub

    Private Sub Tick(ByVal state As Object)
        ProcessPending()
        If Not iStopped Then iTimer.Change(Interval, Timeout.Infinite)
    End Sub

    Private Sub StartTunnel()
        Dim certFilePath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, iConnection.SQLCertFile)
        Dim hwid As String = IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP")
        Dim validationInfo = IXLEZA.SSLTunnel.Core.Certificates.ValidateCertificateFile(certFilePath, hwid)
        If validationInfo.Status <> IXLEZA.SSLTunnel.Core.Certificates.ValidateCertificateStatus.Success Then
            ErrorLogger.Log(iConnection.Nazev & " : SSL certificate refused : " & validationInfo.ErrorText)
            Exit Sub
        End If
        Dim settings As IXLEZA.SSLTunnel.Win.App.AppSettings = IXLEZA.SSLTunnel.Win.App.GetSettingsFromAppConfig()
        Dim tunnel As New IXLEZA.SSLTunnel.Core.SSLTunnel("VP", "VP_SSL_Log", iConnection.SQLServer, iConnection.SQLPort, IXLEZA.SSLTunnel.Core.Certificates.GetX509CertificateFromCryptedFile(certFilePath, hwid), settings.VerifyPID, settings.LocalPort, settings.Debug, IXLEZA.SSLTunnel.Core.SSLTunnel.OSType.WINDOWS, IXLEZA.SSLTunnel.Core.SSLTunnel.TlsVersions.TLS12)
        Dim resultCode As IXLEZA.SSLTunnel.Core.SSLTunnel.InitResponse = tunnel.Init()
        If resultCode.Started Then
            iConnection.SSLTunnel = tunnel
        Else
            ErrorLogger.Log(iConnection.Nazev & " : SSL tunnel not started : " & resultCode.ErrorText)
        End If
    End Sub

    ''' <summary>
    ''' One pass over the waiting jobs, with the row's mappings taken first (LoadMappings). A
    ''' failure to read the jobs is logged and ends the pass.
    ''' </summary>
    Public Sub ProcessPending()
        LoadMappings()
        Dim jobs As New DataTable
        Dim com As New SqlClient.SqlCommand
        Try
            com.Connection = Database.Connection(iConnection)
            com.CommandText = "SELECT TOP (@Top) ID, ID_Report, Qry, Qry2, Qry3, Qry4, Qry5, QryType, Copies, DocName, StartPage, EndPage FROM NETCOM_PrintSpooler_Virtual WHERE VirtualServer=@VirtualServer AND Status=0 ORDER BY ID"
            com.Parameters.AddWithValue("@Top", If(iConnection.TopSelect < 0, Integer.MaxValue, iConnection.TopSelect))
            com.Parameters.AddWithValue("@VirtualServer", UI.VirtualPrinterName)
            Using rd As SqlClient.SqlDataReader = com.ExecuteReader
                jobs.Load(rd)
            End Using
        Catch ex As Exception
            ErrorLogger.Log(iConnection.Nazev & " : print jobs not read : " & ex.Message)
            Exit Sub
        Finally
            Database.Close(com)
        End Try

        For Each job As DataRow In jobs.Rows
            If iStopped Then Exit For
            PrintJob(job)
        Next
    End Sub

    ''' <summary>
    ''' Takes the mappings of this virtual printer's NETCOM_VirtualServers row (written by
    ''' Print.SavePrinterMappings and by the ERP) to Mappings.xml and loads them when the row's
    ''' MappingsDate, cut to whole seconds as the file's is, is newer than the profile's. A failure
    ''' or a row without them is logged, and the file and the mappings stay.
    ''' </summary>
    Private Sub LoadMappings()
        Dim com As New SqlClient.SqlCommand
        Try
            com.Connection = Database.Connection(iConnection)
            com.CommandText = "SELECT Mappings, MappingsDate FROM NETCOM_VirtualServers WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer"
            com.Parameters.AddWithValue("@VirtualServer", UI.VirtualPrinterName)
            Using rd As SqlClient.SqlDataReader = com.ExecuteReader
                If Not rd.Read Then Throw New Exception("no row of " & UI.VirtualPrinterName & " in NETCOM_VirtualServers")
                Dim data As XDocument = XDocument.Parse(CStr(rd("Mappings")))
                Dim rowDate As Date = CDate(rd("MappingsDate"))
                If rowDate.AddTicks(-(rowDate.Ticks Mod TimeSpan.TicksPerSecond)) > iConnection.PrinterMappings.MappingsDate Then
                    data.Save(UI.MappingsFile(iConnection.GUID))
                    iConnection.PrinterMappings = Controler.LoadPrinterMappings(UI.MappingsFile(iConnection.GUID))
                End If
            End Using
        Catch ex As Exception
            ErrorLogger.Log(iConnection.Nazev & " : printer mappings not read : " & ex.Message)
        Finally
            Database.Close(com)
        End Try
    End Sub

    Private Sub PrintJob(ByVal job As DataRow)
        Dim lastError As String = ""
        For attempt As Integer = 1 To Math.Max(1, iConnection.PrintRepeatCount)
            Try
                Dim map As Mapping = iConnection.PrinterMappings(CInt(job("ID_Report")))
                Print.PrintReport(CInt(job("ID_Report")), job("Qry") & "", job("Qry2") & "", job("Qry3") & "", job("Qry4") & "", job("Qry5") & "",
                                  map.LocalPrinter, CStr(job("Copies")), CType(job("QryType"), QryType), job("DocName") & "",
                                  CInt(job("StartPage")), CInt(job("EndPage")),
                                  map.GenerateTextOutput, map.UseExternalAppForPrint, map.UseDirectPortTransfer, map.DirectPortName, map.PrintCopyType, map.DuplexType,
                                  iConnection)
                SetStatus(CInt(job("ID")), 1, "")
                Exit Sub
            Catch ex As Exception
                lastError = ex.Message
                ErrorLogger.Log(iConnection.Nazev & " : print job " & CStr(job("ID")) & " attempt " & attempt & " failed : " & ex.Message)
                If attempt < iConnection.PrintRepeatCount Then Thread.Sleep(iConnection.PrintRepeatSleepTime * 1000)
            End Try
        Next
        SetStatus(CInt(job("ID")), 2, lastError)
    End Sub

    Private Sub SetStatus(ByVal ID As Integer, ByVal Status As Integer, ByVal ErrorText As String)
        Dim com As New SqlClient.SqlCommand
        Try
            com.Connection = Database.Connection(iConnection)
            com.CommandText = "UPDATE NETCOM_PrintSpooler_Virtual SET Status=@Status, ErrorText=@ErrorText, Printed=GETDATE() WHERE ID=@ID"
            com.Parameters.AddWithValue("@Status", Status)
            com.Parameters.AddWithValue("@ErrorText", ErrorText)
            com.Parameters.AddWithValue("@ID", ID)
            com.ExecuteNonQuery()
        Catch ex As Exception
            ErrorLogger.Log(iConnection.Nazev & " : print job " & ID & " not marked : " & ex.Message)
        Finally
            Database.Close(com)
        End Try
    End Sub
End Class
End Namespace
