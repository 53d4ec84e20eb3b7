' Registers a scheduled task in the "Notifikace" group, shared with ProcessNotifications, that
' runs a Buffer process and requires the Enterprise licence level.
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Processing
Imports Ixleza.ERP.Processing.Scheduller
Imports Ixleza.ERP.Licencing

Namespace Notifier.Scheduller
''' <summary>
''' Declares no settings of its own. It gives GetConfig a type specific to this task.
''' </summary>
Public Class ProcessBufferConfig
  Inherits TaskInfoConfiguration

End Class

Public Class ProcessBuffer
  Inherits TaskHost

  Public Sub New()
    MyBase.New(8810000 + 2, "Zpracování notifikační mezipaměti", "Notifikace")
  End Sub

  Public Overrides Function GetProcess() As NSCore.Process.IProcess
    Dim Config As ProcessBufferConfig = Me.Config

    Return New Buffer()
  End Function

  Public Overrides ReadOnly Property Config As TaskInfoConfiguration
    Get
      Return GetConfig(Of ProcessBufferConfig)()
    End Get
  End Property

  Public Overrides ReadOnly Property LicenceLevel As LicenceLevels
    Get
      Return LicenceLevels.Enterprise
    End Get
  End Property

End Class
End Namespace
