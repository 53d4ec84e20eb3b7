''' <summary>
''' What the running program works with: the server settings that the start loads from the data
''' folder (UI.LoadSettings).
''' </summary>
Public Class Current
    Public Shared Property ServerSettings As Core.Settings.ServerSettings
End Class
