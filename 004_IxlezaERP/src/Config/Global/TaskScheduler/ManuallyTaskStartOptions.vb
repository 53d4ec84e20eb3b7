' A manually started task runs locally, the default at 0, or as server.
Imports System.ComponentModel

Namespace Config.Global.TaskScheduler
Public Enum ManuallyTaskStartOptions
  <Description("Spustit lokálně (výchozí)")> RunOnLocal
  <Description("Spustit jako server")> RunOnServer
End Enum
End Namespace
