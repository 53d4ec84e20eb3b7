''' <summary>
''' Reports shared read-only details of the running executable, queried from the current process on
''' each access: module name without extension, file version and base directory.
''' </summary>
Public Class Application

  ''https://stackoverflow.com/a/2052013
  Public Shared ReadOnly Property Name() As String
    Get
      ' The Replace call is case-sensitive and matches anywhere in the name, so "App.exe" gives
      ' "App" but "APP.EXE" stays unchanged.
      Return Diagnostics.Process.GetCurrentProcess().MainModule.ModuleName.Replace(".exe", "")
    End Get
  End Property

  Public Shared ReadOnly Property Version() As String
    Get
      Return Diagnostics.Process.GetCurrentProcess().MainModule.FileVersionInfo.FileVersion
    End Get
  End Property

  Public Shared ReadOnly Property Directory() As String
    Get
      Return AppDomain.CurrentDomain.BaseDirectory
    End Get
  End Property
End Class
