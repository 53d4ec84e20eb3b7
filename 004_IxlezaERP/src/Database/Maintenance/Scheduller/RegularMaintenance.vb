' Declares two scheduled service tasks on the TaskHost base: a complex system maintenance task and
' a list synchronization task. Each passes an identifier, a display name and a group to the base
' constructor. Each supplies its configuration type through GetConfig, states the licence level it
' requires, and builds the process that the scheduler runs from GetProcess.
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Culture.Maintenance
Imports Ixleza.ERP.Licencing
Imports Ixleza.ERP.Processing
Imports Ixleza.ERP.Processing.Scheduller

Namespace Database.Maintenance.Scheduller
Public Class RegularMaintenance
    Inherits TaskHost
    Public Overrides Function GetProcess() As NSCore.Process.IProcess
        ' The engine receives the XML that this task host holds.
        Return New Engine(New EngineConfiguration() With {.XML = XML})
    End Function
    Public Sub New()
        MyBase.New(19987501, "Komplexní údržba systému", "SERVIS")
    End Sub
    Public Overrides ReadOnly Property Config As TaskInfoConfiguration
        Get
            Return GetConfig(Of EngineConfiguration)()
        End Get
    End Property
    Public Overrides ReadOnly Property LicenceLevel As LicenceLevels
        Get
            ' Marked independent of licence, unlike the synchronizer, which requires Enterprise.
            Return LicenceLevels._independent
        End Get
    End Property
End Class

Public Class TableSynchronizerConfig
    Inherits TaskInfoConfiguration
End Class
Public Class TableSynchronizer
    Inherits TaskHost
    Public Overrides Function GetProcess() As NSCore.Process.IProcess
        Dim conf As TableSynchronizerConfig = Config
        ' Always returns a new CountrySynchronizer, whatever the configuration holds.
        Return New CountrySynchronizer
    End Function
    Public Sub New()
        MyBase.New(19987502, "Synchronizace seznamů", "SERVIS")
    End Sub
    Public Overrides ReadOnly Property Config As TaskInfoConfiguration
        Get
            Return GetConfig(Of TableSynchronizerConfig)()
        End Get
    End Property
    Public Overrides ReadOnly Property LicenceLevel As LicenceLevels
        Get
            Return LicenceLevels.Enterprise
        End Get
    End Property
End Class
End Namespace
