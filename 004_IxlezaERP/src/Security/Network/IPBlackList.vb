Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Security.Network
''' <summary>
''' Blacklist IPadress - zakzan adresy
''' </summary>
''' <remarks></remarks>
Public Class IPBlackList

    ''' <summary>
    ''' Add temp lock to specific IP.
    ''' </summary>
    ''' <param name="IPAddress">Destination IP Address.</param>
    ''' <remarks></remarks>
    Public Shared Sub Add(ByVal IPAddress As String)
        Try
            ' Hledat v DB
            If Not Contains(IPAddress) Then
                ' u IP uloit nov zznamik
                Using SQLCommand As New SQLCommand("UPDATE SHOP_BlackList SET IPAdresa='" & SQLClient.Utils.Strings.CorrectSQLString(IPAddress, 20) & "' WHERE ID=" & Database.Table.AddRow("SHOP_BlackList"))
                    SQLCommand.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the IP address from blacklist.
    ''' </summary>
    ''' <param name="IPAddress">Destination IP Address.</param>
    ''' <remarks></remarks>
    Public Shared Sub Remove(ByVal IPAddress As String)
        Try
            Using SQLCommand As New SQLCommand("DELETE SHOP_BlackList where IPAdresa = '" & Replace(IPAddress, "'", "''") & "'")
                SQLCommand.ExecuteNonQuery(3)
            End Using
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Check IP address in blacklist.
    ''' </summary>
    ''' <param name="IPAddress">Destination IP Address.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Contains(ByVal IPAddress As String) As Boolean
        Dim result As Boolean = False
        Try
            'kontrola existence IP 
            Using SQLCommand As New SQLCommand("SELECT count(*) FROM SHOP_BlackList with (nolock) where IPAdresa = '" & Replace(IPAddress, "'", "''") & "' ")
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
