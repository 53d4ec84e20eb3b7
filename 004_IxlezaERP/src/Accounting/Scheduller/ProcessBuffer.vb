Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Processing
Imports Ixleza.ERP.Processing.Scheduller

Namespace Accounting.Scheduller
''' <summary>
''' Carries the configuration identifier that ProcessBuffer reads when it builds its Buffer process.
''' </summary>
Public Class ProcessBufferConfig
    Inherits TaskInfoConfiguration

    ''' <summary>
    ''' Plain backing-field property; the value ends up as the Buffer constructor argument in
    ''' ProcessBuffer.GetProcess.
    ''' </summary>
    Private _IDConfig As Integer : Public Property IDConfig As Integer
        Get
            Return _IDConfig
        End Get
        Set(value As Integer)
            _IDConfig = value
        End Set
    End Property

    Public Sub New()
        ' Stays -1 until configured, and is passed unchanged to Buffer.
        Me.IDConfig = -1
    End Sub

End Class

''' <summary>
''' Registers the accounting-buffer task with the scheduler host and supplies the process that does
''' the work.
''' </summary>
Public Class ProcessBuffer
    Inherits TaskHost

    Public Sub New()
        ' The numeric identifier, title and category are passed unchanged to TaskHost.
        MyBase.New(90001001, "Zpracování účetní mezipaměti", "Účetnictví")
    End Sub

    ''' <summary>
    ''' Each call builds a new Buffer from the IDConfig that Config returns at that moment, so a
    ''' configuration changed between runs takes effect on the next call.
    ''' </summary>
    Public Overrides Function GetProcess() As NSCore.Process.IProcess
        ' The cast holds because Config always comes from GetConfig(Of ProcessBufferConfig).
        Return New Buffer(CType(Config, ProcessBufferConfig).IDConfig)
    End Function

    Public Overrides ReadOnly Property Config As TaskInfoConfiguration
        Get
            ' Config asks GetConfig for a ProcessBufferConfig on every read, which keeps
            ' GetProcess's cast valid.
            Return GetConfig(Of ProcessBufferConfig)()
        End Get
    End Property

    Public Overrides ReadOnly Property LicenceLevel As Licencing.LicenceLevels
        Get
            ' The task is tied to the Enterprise licence level.
            Return Licencing.LicenceLevels.Enterprise
        End Get
    End Property

End Class
End Namespace
