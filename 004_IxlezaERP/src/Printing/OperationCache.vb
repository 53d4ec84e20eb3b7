' Keeps one process-wide set of print settings in shared fields behind plain get/set properties,
' so every caller reads and writes the same report ID, virtual server, target printer and settings
' date. Nothing here validates or synchronizes the values.
Namespace Printing
    Public Class OperationCache
        ''' <summary>
        ''' Starts at -1 until a caller assigns a report ID.
        ''' </summary>
        Private Shared iReportID As Integer = -1
        Private Shared iVirtualServer As String = ""
        Private Shared iTargetPrinter As String = ""
        ''' <summary>
        ''' Shared initializers run once, when the type is first used, so this holds that moment
        ''' until a caller sets SettingsDate.
        ''' </summary>
        Private Shared iSettingsDate As Date = Date.Now
        Public Shared Property ReportID As Integer
            Get
                Return iReportID
            End Get
            Set(value As Integer)
                iReportID = value
            End Set
        End Property
        Public Shared Property VirtualServer As String
            Get
                Return iVirtualServer
            End Get
            Set(value As String)
                iVirtualServer = value
            End Set
        End Property
        Public Shared Property TargerPrinter As String
            Get
                Return iTargetPrinter
            End Get
            Set(value As String)
                iTargetPrinter = value
            End Set
        End Property
        Public Shared Property SettingsDate As Date
            Get
                Return iSettingsDate
            End Get
            Set(value As Date)
                iSettingsDate = value
            End Set
        End Property
    End Class
End Namespace
