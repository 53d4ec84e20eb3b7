' Wraps a Microsoft.Data.SqlClient connection that is opened as soon as the wrapper is
' constructed, from a data source, a connection string or an existing connection. Each constructor
' ends in OpenInternal, so a failed open is retried before the caller sees an error, and disposing
' the wrapper closes and disposes the inner connection.
Imports System.Threading
Imports Microsoft.Data.SqlClient

Namespace SQLClient

Public NotInheritable Class SQLConnection
    Implements IDisposable

    Private ReadOnly _cn As Microsoft.Data.SqlClient.SqlConnection = Nothing
    Private disposedValue As Boolean

    Public ReadOnly Property Database As String
        Get
            If _cn IsNot Nothing Then Return _cn.Database
            Return ""
        End Get
    End Property

    Public Sub New()
        _cn = New Microsoft.Data.SqlClient.SqlConnection(SQLConfiguration.ConnectionString(DataSourceType.Primary))
        OpenInternal(1)
    End Sub

    Public Sub New(Source As DataSourceType)
        _cn = New Microsoft.Data.SqlClient.SqlConnection(SQLConfiguration.ConnectionString(Source))
        OpenInternal(1)
    End Sub

    ''' <summary>
    ''' Recursive retry: each failure waits 50 ms and tries again, so up to 10 attempts and about
    ''' 450 ms of waiting pass before the tenth error is thrown. An already open connection is left
    ''' as it is.
    ''' </summary>
    Private Sub OpenInternal(Attempt As Integer)
        Try
            If _cn.State <> ConnectionState.Open Then _cn.Open()
        Catch ex As Exception
            If Attempt < 10 Then
                ' deadlock nebo vypadek SQL serveru vyřešíme pokusem o otevření tady v Connectu
                Thread.Sleep(50)
                OpenInternal(Attempt + 1)
            Else
                Throw ex
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The passed connection becomes owned by this wrapper; Dispose closes and disposes it.
    ''' </summary>
    Public Sub New(Connection As Microsoft.Data.SqlClient.SqlConnection)
        _cn = Connection
        OpenInternal(1)
    End Sub

    Public Sub New(ConnectionString As String)
        ' A blank or whitespace-only string falls back to the primary configuration.
        If ConnectionString.Trim.Length > 0 Then
            _cn = New Microsoft.Data.SqlClient.SqlConnection(ConnectionString)
            OpenInternal(1)
        Else
            _cn = New Microsoft.Data.SqlClient.SqlConnection(SQLConfiguration.ConnectionString(DataSourceType.Primary))
            OpenInternal(1)
        End If
    End Sub

    Public ReadOnly Property Disposed As Boolean
        Get
            Return disposedValue
        End Get
    End Property

    Public ReadOnly Property cn() As Microsoft.Data.SqlClient.SqlConnection
        Get
            Return _cn
        End Get
    End Property

    ' IDisposable
    Protected Overloads Sub Dispose(disposing As Boolean)
        ' The flag makes repeated Dispose calls do nothing.
        If Not Me.disposedValue Then
            If _cn IsNot Nothing Then
                If _cn.State = ConnectionState.Open Then _cn.Close()
                _cn.Dispose()
            End If
            Me.disposedValue = True
        End If
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Tento kód přidává Visual Basic tak, aby byl správně implementován vzor Dispose.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class

End Namespace
