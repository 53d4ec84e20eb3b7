Namespace Core
''' <summary>
''' The connections of the program to the data database of a profile, through the framework's
''' SqlClient and, while one runs, the profile's SSL tunnel (Con_SQLServer, Con_SQLServerPort).
''' </summary>
Public Class Database
    ''' <summary>
    ''' An open connection; a failure to connect throws.
    ''' </summary>
    Public Shared Function Connection(ByVal Ixleza As Settings.IxlezaConnection) As SqlClient.SqlConnection
        Dim server As String = Ixleza.Con_SQLServer
        If Ixleza.Con_SQLServerPort > 0 Then server = server & "," & Ixleza.Con_SQLServerPort
        Dim cn As New SqlClient.SqlConnection("server=" & server & ";" & "Database=" & Ixleza.SQLDatabase & ";User ID=" & Ixleza.SQLUser & ";" & "password=" & Ixleza.SQLPass & ";" & "Pooling=true;" & "Min Pool Size=0;" & "Max Pool Size=" & Ixleza.SQLPoolMaximumSize)
        cn.Open()
        Return cn
    End Function

    ''' <summary>
    ''' Closes the command's connection and disposes the command.
    ''' </summary>
    Public Shared Sub Close(ByVal com As SqlClient.SqlCommand)
        If com.Connection IsNot Nothing Then com.Connection.Close()
        com.Dispose()
    End Sub

    Public Shared Sub Close(ByVal rd As SqlClient.SqlDataReader, ByVal com As SqlClient.SqlCommand)
        If rd IsNot Nothing Then rd.Close()
        Close(com)
    End Sub
End Class
End Namespace
