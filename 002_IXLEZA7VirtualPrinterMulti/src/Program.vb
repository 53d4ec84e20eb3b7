''' <summary>
''' The start: loads the server settings from the data folder and opens the main window, which
''' runs the print spoolers of the active connections.
''' </summary>
Public Module Program
    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Core.UI.LoadSettings(Core.UI.DefaultDataFolderPath)
        Application.Run(New Core.Forms.FrmMain)
    End Sub
End Module
