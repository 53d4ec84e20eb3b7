Namespace Core.Settings
''' <summary>
''' A report template in the local cache and the change date it had in the database when fetched.
''' </summary>
Public Class ReportDefinition
    Public ReadOnly Property ID As Integer
    Public ReadOnly Property TimeStamp As Date

    Public Sub New(ByVal ID As Integer, ByVal TimeStamp As Date)
        Me.ID = ID
        Me.TimeStamp = TimeStamp
    End Sub
End Class
End Namespace
