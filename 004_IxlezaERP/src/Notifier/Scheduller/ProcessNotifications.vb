' Defines the scheduled task that sends notifications. Each time the scheduler asks for a process,
' the task loads its ServiceParams through GetConfig and passes them to a new Service, which does
' the sending. The task requires the Enterprise licence level.
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Licencing
Imports Ixleza.ERP.Processing
Imports Ixleza.ERP.Processing.Scheduller

Namespace Notifier.Scheduller
Public Class ProcessNotifications
  Inherits TaskHost

  Public Sub New()
    MyBase.New(8810000 + 1, "Odeslání notifikací", "Notifikace")
  End Sub

  Public Overrides Function GetProcess() As NSCore.Process.IProcess
    ' Config is typed as TaskInfoConfiguration. This assignment relies on GetConfig(Of
    ' ServiceParams) having returned a ServiceParams.
    Dim Config As ServiceParams = Me.Config

    Return New Service(Config)
  End Function

  Public Overrides ReadOnly Property Config As TaskInfoConfiguration
    Get
      Return GetConfig(Of ServiceParams)()
    End Get
  End Property

  Public Overrides ReadOnly Property LicenceLevel As LicenceLevels
    Get
      Return LicenceLevels.Enterprise
    End Get
  End Property

End Class
End Namespace
