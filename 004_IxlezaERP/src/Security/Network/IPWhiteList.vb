Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Security.Network
''' <summary>
''' Whitelist IPadress - povolen adresy
''' </summary>
''' <remarks></remarks>
Public Class IPWhiteList
    ''' <summary>
    ''' Remove IP from White List.
    ''' </summary>
    ''' <param name="IPAddress">Destination IP Address.</param>
    ''' <remarks></remarks>
    Public Shared Sub Remove(ByVal IPAddress As String)
        Try
            Using SQLCommand As New SQLCommand("DELETE SHOP_WhiteList where IP = '" & Replace(IPAddress, "'", "''") & "'")
                SQLCommand.ExecuteNonQuery(3)
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Add the IP to whitelist.
    ''' </summary>
    ''' <param name="IPAddress">Destination IP Address.</param>
    ''' <remarks></remarks>
    Public Shared Sub Add(ByVal IPAddress As String)
        Try
            'kontrola existence IP 
            Using SQLCommand As New SQLCommand("IF Not EXISTS (SELECT * FROM SHOP_WhiteList where IP = '" & Replace(IPAddress, "'", "''") & "') BEGIN    INSERT INTO SHOP_WhiteList (IP, DateAdded) SELECT  '" & Replace(IPAddress, "'", "''") & "', GetDate()   END ")
                ' uloit zznam IP
                SQLCommand.ExecuteNonQuery(3)
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Check the IP if is in whitelist.
    ''' </summary>
    ''' <param name="IPAddress">Destination IP.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Contains(ByVal IPAddress As String) As Boolean
        Dim result As Boolean = False
        Try
            'kontrola existence IP 
            Using SQLCommand As New SQLCommand("SELECT count(*) FROM SHOP_WhiteList with (nolock) where IP = '" & Replace(IPAddress, "'", "''") & "' ")
                result = SQLCommand.ExecuteScalar(3).ToString.ToInt32() > 0
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            result = False
        End Try
        Return result
    End Function
End Class
End Namespace
