Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient

' Stand-in for the ADO (ADODB) COM library (not the vendor's code): Open takes the OLE DB
' connection string of a SQL Server and hands the connection on to the framework's SqlClient.
' The Provider keyword is dropped; user, password and ConnectionTimeout go to the SqlClient
' connection string. Close closes that connection.
Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Interface _Connection
    Property ConnectionTimeout As Integer
End Interface

Public Class Connection
    Implements _Connection

    Private iConnection As SqlConnection

    Public Property ConnectionTimeout As Integer = 15 Implements _Connection.ConnectionTimeout

    Public ReadOnly Property State As Integer
        Get
            If iConnection IsNot Nothing AndAlso iConnection.State = ConnectionState.Open Then Return ObjectStateEnum.adStateOpen
            Return ObjectStateEnum.adStateClosed
        End Get
    End Property

    Public Sub Open(ByVal ConnectionString As String, ByVal UserID As String, ByVal Password As String)
        Dim ado As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
        Dim sql As New SqlConnectionStringBuilder
        For Each key As String In ado.Keys
            If Not String.Equals(key, "Provider", StringComparison.OrdinalIgnoreCase) Then sql(key) = ado(key)
        Next
        If UserID <> "" Then sql.UserID = UserID
        If Password <> "" Then sql.Password = Password
        sql.ConnectTimeout = ConnectionTimeout
        iConnection = New SqlConnection(sql.ConnectionString)
        iConnection.Open()
    End Sub

    Public Sub Close()
        If iConnection IsNot Nothing Then iConnection.Close()
    End Sub
End Class
