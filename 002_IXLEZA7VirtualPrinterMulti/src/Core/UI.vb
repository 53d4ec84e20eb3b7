Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings
Imports Ixleza.ERP.Printing.VirtualPrint

Namespace Core
''' <summary>
''' The program's files in its data folder: Settings.xml with the connection profiles, and per
''' connection a folder named by its GUID that holds the cached report templates (ID.rpt), their
''' definitions (ReportDefinitions.xml) and the printer mappings (Mappings.xml).
''' </summary>
Public Class UI
    Public Shared ReadOnly Property DefaultDataFolderPath As String
        Get
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "IXLEZA7VirtualPrinterMulti")
        End Get
    End Property

    ''' <summary>
    ''' The virtual printer that this program serves: this computer's name. Its jobs in the spool
    ''' table and its row in NETCOM_VirtualServers carry that name.
    ''' </summary>
    Public Shared ReadOnly Property VirtualPrinterName As String
        Get
            Return Environment.MachineName
        End Get
    End Property

    Public Shared Sub LoadSettings(ByVal DataFolderPath As String)
        Current.ServerSettings = ServerSettings.Load(DataFolderPath)
        For Each con As IxlezaConnection In Current.ServerSettings.IxlezaConnections
            LoadConnectionFiles(con)
        Next
    End Sub

    ''' <summary>
    ''' Creates the connection's folder and reads its report definitions and printer mappings; a
    ''' connection without a mappings file has none yet.
    ''' </summary>
    Public Shared Sub LoadConnectionFiles(ByVal Ixleza As IxlezaConnection)
        IO.Directory.CreateDirectory(ConnectionFolder(Ixleza.GUID))
        Ixleza.ReportDefinitions = New ReportDefinitions
        If IO.File.Exists(ReportDefinitionsFile(Ixleza.GUID)) Then
            For Each report As XElement In XElement.Load(ReportDefinitionsFile(Ixleza.GUID)).Elements("Report")
                Ixleza.ReportDefinitions.Add(New ReportDefinition(CInt(report.Attribute("ID")), CDate(report.Attribute("TimeStamp"))))
            Next
        End If
        Ixleza.PrinterMappings = New Mappings(Controler.NullDate)
        If IO.File.Exists(MappingsFile(Ixleza.GUID)) Then Ixleza.PrinterMappings = Controler.LoadPrinterMappings(MappingsFile(Ixleza.GUID))
    End Sub

    Public Shared Sub SaveReportDefinitions(ByVal GUID As String)
        Dim definitions As New XElement("ReportDefinitions",
            From report In Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(GUID).ReportDefinitions.Items
            Select New XElement("Report", New XAttribute("ID", report.ID), New XAttribute("TimeStamp", report.TimeStamp)))
        definitions.Save(ReportDefinitionsFile(GUID))
    End Sub

    ''' <summary>
    ''' Writes the connection's printer mappings to its file and to its row in NETCOM_VirtualServers,
    ''' then reads them back from the file. Without a database only the file is written.
    ''' </summary>
    Public Shared Sub SavePrinterMappings(ByVal Ixleza As IxlezaConnection)
        Dim cn As SqlClient.SqlConnection = Nothing
        Try
            cn = Database.Connection(Ixleza)
        Catch ex As Exception
            ErrorLogger.Log("Mappings of " & Ixleza.Nazev & " not saved to the database: " & ex.Message)
        End Try
        Print.SavePrinterMappings(MappingsFile(Ixleza.GUID), Ixleza.PrinterMappings, VirtualPrinterName, cn)
        Ixleza.PrinterMappings = Controler.LoadPrinterMappings(MappingsFile(Ixleza.GUID))
    End Sub

    Public Shared Function ConnectionFolder(ByVal GUID As String) As String
        Return IO.Path.Combine(Current.ServerSettings.DataFolderPath, GUID)
    End Function

    Public Shared Function MappingsFile(ByVal GUID As String) As String
        Return IO.Path.Combine(ConnectionFolder(GUID), "Mappings.xml")
    End Function

    Private Shared Function ReportDefinitionsFile(ByVal GUID As String) As String
        Return IO.Path.Combine(ConnectionFolder(GUID), "ReportDefinitions.xml")
    End Function
End Class
End Namespace
