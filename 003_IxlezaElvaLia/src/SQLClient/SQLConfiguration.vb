' Keeps one shared connection configuration per data source plus process-wide settings, and turns
' a configuration into an SQL Server connection string. Callers register instances through the
' shared Configuration property; ConnectionString then looks up the source, falling back to the
' primary one, and adds pooling and an application name built from the shared Application
' properties. A non-empty custom connection string, when enabled, replaces all of this for the
' source-based overload only.
Namespace SQLClient

Public Class SQLConfiguration
    Public Shared Property CustomConnectionString As String = ""
    Public Shared Property CustomConnectionEnabled As Boolean = False
    ''' <summary>
    ''' One registered instance per data source, shared by the whole process; Nothing means that
    ''' source has not been set up.
    ''' </summary>
    Private Shared ConfigurationPrimary As SQLConfiguration = Nothing
    Private Shared ConfigurationSecondary As SQLConfiguration = Nothing
    Private Shared ConfigurationDMSRepository As SQLConfiguration = Nothing

    ''' <summary>
    ''' Instance property that still reads shared state, so every instance gives the same answer.
    ''' </summary>
    Public ReadOnly Property SecondaryEnabled As Boolean
        Get
            If ConfigurationSecondary IsNot Nothing Then Return True Else Return False
        End Get
    End Property

    Public ReadOnly Property DMSEnabled As Boolean
        Get
            If ConfigurationDMSRepository IsNot Nothing Then Return True Else Return False
        End Get
    End Property

    Public Shared Property Configuration(Source As DataSourceType) As SQLConfiguration
        Get
            ' Secondary and DMSRepository fall back to the primary configuration when they are not
            ' registered, so the getter returns Nothing only when no primary is set.
            Select Case Source
                Case DataSourceType.Primary
                    Return ConfigurationPrimary
                Case DataSourceType.Secondary
                    If ConfigurationSecondary IsNot Nothing Then Return ConfigurationSecondary
                    Return ConfigurationPrimary
                Case DataSourceType.DMSRepository
                    If ConfigurationDMSRepository IsNot Nothing Then Return ConfigurationDMSRepository
                    Return ConfigurationPrimary
                Case Else
                    Return ConfigurationPrimary
            End Select
        End Get
        Set(Value As SQLConfiguration)
            ' Any other source value is ignored by the setter, and assigning Nothing unregisters
            ' that source.
            Select Case Source
                Case DataSourceType.Primary
                    ConfigurationPrimary = Value
                Case DataSourceType.Secondary
                    ConfigurationSecondary = Value
                Case DataSourceType.DMSRepository
                    ConfigurationDMSRepository = Value
            End Select
        End Set
    End Property

    Public Shared Property UnicodeQueries As Boolean = True
    Public Shared Property RemoveComments As Boolean = True
    Public Shared Property DebugEnabled As Boolean = False

    ''' <summary>
    ''' Funkce metoda vrací connectionstring. V případě že má třída nastaveno 
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property ConnectionString(Source As DataSourceType) As String
        Get

            ' The custom string wins only when it is enabled and non-empty, and it is then
            ' returned for every Source.
            If CustomConnectionEnabled AndAlso CustomConnectionString.Length > 0 Then
                Return CustomConnectionString
            Else
                Dim Config As SQLConfiguration = SQLConfiguration.Configuration(Source)
                Dim Connection As String = ""
                ' With no configuration registered for the source or the primary, the result is an
                ' empty string.
                If Config IsNot Nothing Then
                    With Config
                        Connection &= " server=tcp:" & .Server
                        Connection &= ";Database=" & .Database
                        Connection &= ";User ID=" & .User
                        Connection &= ";password=" & .Password
                        ' The connect timeout written into the string is fixed at 5 seconds.
                        Connection &= ";Connection Timeout=5"
                        ' With pooling on and the default sizes the string gets ;Pooling=true;Min
                        ' Pool Size=0;Max Pool Size=10.
                        If .Pooling Then
                            Connection &= ";Pooling=true"
                            Connection &= ";Min Pool Size=" & .PoolMinSize
                            Connection &= ";Max Pool Size=" & .PoolMaxSize
                        Else
                            Connection &= ";Pooling=false"
                        End If
                        ' An ApplicationUserID of -1 means no user is logged in; otherwise the
                        ' name reads ApplicationName.ApplicationVersion (ApplicationUser -
                        ' ApplicationMachine), which the server shows for the session.
                        If ApplicationUserID <> -1 Then
                            Connection &= ";Application name=" & ApplicationName & "." & ApplicationVersion & " (" & ApplicationUser & " - " & ApplicationMachine & ")"
                        Else
                            Connection &= ";Application name=" & ApplicationName & "." & ApplicationVersion & " (user not logged in  - " & ApplicationMachine & ")"
                        End If
                    End With
                End If
                Return Connection
            End If

        End Get
    End Property

    ''' <summary>
    ''' Builds the same string as the source-based overload directly from Config, without the
    ''' custom-string override; Config must not be Nothing because its members are read
    ''' unconditionally.
    ''' </summary>
    Public Shared ReadOnly Property ConnectionString(Config As SQLConfiguration) As String
        Get

            Dim Connection As String = ""
            With Config
                Connection &= " server=tcp:" & .Server
                Connection &= ";Database=" & .Database
                Connection &= ";User ID=" & .User
                Connection &= ";password=" & .Password
                Connection &= ";Connection Timeout=5"
                If .Pooling Then
                    Connection &= ";Pooling=true"
                    Connection &= ";Min Pool Size=" & .PoolMinSize
                    Connection &= ";Max Pool Size=" & .PoolMaxSize
                Else
                    Connection &= ";Pooling=false"
                End If

                If ApplicationUserID <> -1 Then
                    Connection &= ";Application name=" & ApplicationName & "." & ApplicationVersion & " (" & ApplicationUser & " - " & ApplicationMachine & ")"
                Else
                    Connection &= ";Application name=" & ApplicationName & "." & ApplicationVersion & " (user not logged in  - " & ApplicationMachine & ")"
                End If
            End With
            Return Connection

        End Get
    End Property

    ''' <summary>
    ''' Server, database and credentials can be set only here; the matching properties are
    ''' read-only.
    ''' </summary>
    Public Sub New(Server As String, Database As String, User As String, Password As String)
        _Server = Server
        _Database = Database
        _User = User
        _Password = Password
    End Sub

    Public Property FileName As String = ""
    Private _Server As String = ""
    Private _Database As String = ""
    Private _User As String = ""
    Private _Password As String = ""
    ''' <summary>
    ''' Pooling and the pool sizes are read by ConnectionString; the defaults give a pool of 0 to 10
    ''' connections.
    ''' </summary>
    Public Property Pooling As Boolean = True
    Public Property PoolMinSize As Integer = 0
    Public Property PoolMaxSize As Integer = 10
    Public Property ConnectionTimeout As Integer = 15

    Public ReadOnly Property Server() As String
        Get
            Return _Server
        End Get
    End Property

    Public ReadOnly Property Database() As String
        Get
            Return _Database
        End Get
    End Property

    Public ReadOnly Property User() As String
        Get
            Return _User
        End Get
    End Property

    Public ReadOnly Property Password() As String
        Get
            Return _Password
        End Get
    End Property

    ''' <summary>
    ''' Process-wide identity placed into the Application name part of every generated connection
    ''' string; -1 marks that no user is logged in.
    ''' </summary>
    Public Shared Property ApplicationUserID As Integer = -1
    Public Shared Property ApplicationUser As String = ""
    Public Shared Property ApplicationMachine As String = ""
    Public Shared Property ApplicationName As String = ""
    Public Shared Property ApplicationVersion As String = ""

End Class

End Namespace
