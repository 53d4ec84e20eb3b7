' Bundles the connection string, pooling flag and data source a command is created with; the
' constructor leaves RemoveComments at its default of True.
Namespace SQLClient

Public Class SQLCommandParams
    Property ConnectionString As String = ""
    Property Pooling As Boolean = True
    Property MainSource As DataSourceType = DataSourceType.Primary
    Property RemoveComments As Boolean = True

    Public Sub New(ConnectionString As String, Pooling As Boolean, MainSource As DataSourceType)
        Me.ConnectionString = ConnectionString
        Me.Pooling = Pooling
        Me.MainSource = MainSource

    End Sub
End Class

End Namespace
