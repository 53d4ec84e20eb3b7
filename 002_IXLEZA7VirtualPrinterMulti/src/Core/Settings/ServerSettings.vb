Imports System.Xml.Serialization

Namespace Core.Settings
''' <summary>
''' The program's settings file, Settings.xml in the data folder: the copy rule for prints of
''' several copies and the connection profiles. Report definitions and printer mappings are kept
''' per connection in the connection's own folder (UI).
''' </summary>
Public Class ServerSettings
    <XmlIgnore>
    Public Property DataFolderPath As String = ""
    Public Property PrintCopySeparately As Boolean = False
    Public Property IxlezaConnections As New IxlezaConnections

    ''' <summary>
    ''' A missing file gives empty settings; a damaged one throws.
    ''' </summary>
    Public Shared Function Load(ByVal DataFolderPath As String) As ServerSettings
        Dim settings As New ServerSettings
        Dim filePath As String = IO.Path.Combine(DataFolderPath, "Settings.xml")
        If IO.File.Exists(filePath) Then
            Using reader As IO.Stream = IO.File.OpenRead(filePath)
                settings = CType(New XmlSerializer(GetType(ServerSettings)).Deserialize(reader), ServerSettings)
            End Using
        End If
        settings.DataFolderPath = DataFolderPath
        Return settings
    End Function

    Public Sub Save()
        IO.Directory.CreateDirectory(DataFolderPath)
        Using writer As IO.Stream = IO.File.Create(IO.Path.Combine(DataFolderPath, "Settings.xml"))
            Call New XmlSerializer(GetType(ServerSettings)).Serialize(writer, Me)
        End Using
    End Sub
End Class
End Namespace
