Imports System.Xml.Serialization
Imports Ixleza.ERP.Printing.VirtualPrint

Namespace Core.Settings
''' <summary>
''' One connection profile ("Ixleza connection"): the data and files databases, the folders for
''' attachments and PDF output and the print loop's limits. Defaults are the editor's.
''' </summary>
Public Class IxlezaConnection
    Public Property Nazev As String = ""
    Public Property GUID As String = ""
    Public Property Neaktivni As Boolean = False

    ' 1. Data DB
    Public Property SQLServer As String = ""
    Public Property SQLPort As Integer = 1433
    Public Property SQLDatabase As String = ""
    Public Property SQLUser As String = ""
    Public Property SQLPass As String = ""
    Public Property SQLUseIxlezaSSL As Boolean = False
    Public Property SQLCertFile As String = ""

    ' 2. Files DB
    Public Property SQLFilesSameasDataDB As Boolean = True
    Public Property SQLFilesServer As String = ""
    Public Property SQLFilesPort As Integer = 1433
    Public Property SQLFilesDatabase As String = ""
    Public Property SQLFilesUser As String = ""
    Public Property SQLFilesPass As String = ""
    Public Property SQLFilesUseIxlezaSSL As Boolean = False
    Public Property SQLFilesCertFile As String = ""

    Public Property DMSFolder As String = ""
    Public Property DMSAttachmentRun As Boolean = False
    Public Property PDFFolder As String = ""
    Public Property PDFParameters As String = ""

    Public Property SQLPoolMaximumSize As Integer = 50
    Public Property PrintRepeatCount As Integer = 5
    Public Property PrintRepeatSleepTime As Integer = 5
    ''' <summary>
    ''' The most waiting jobs taken in one pass; -1 takes all.
    ''' </summary>
    Public Property TopSelect As Integer = 50

    ''' <summary>
    ''' The running SSL tunnels of the data and files databases, Nothing when none runs.
    ''' </summary>
    <XmlIgnore>
    Public Property SSLTunnel As IXLEZA.SSLTunnel.Core.SSLTunnel
    <XmlIgnore>
    Public Property SSLTunnelFiles As IXLEZA.SSLTunnel.Core.SSLTunnel

    <XmlIgnore>
    Public Property ReportDefinitions As New ReportDefinitions
    <XmlIgnore>
    Public Property PrinterMappings As New Mappings(Controler.NullDate)

    ''' <summary>
    ''' The server that the program connects to: the local end of the SSL tunnel while one runs,
    ''' else SQLServer.
    ''' </summary>
    Public ReadOnly Property Con_SQLServer As String
        Get
            If SSLTunnel IsNot Nothing Then Return "127.0.0.1"
            Return SQLServer
        End Get
    End Property

    Public ReadOnly Property Con_SQLServerPort As Integer
        Get
            If SSLTunnel IsNot Nothing Then Return SSLTunnel.LocalListenerPort
            Return SQLPort
        End Get
    End Property
End Class
End Namespace
