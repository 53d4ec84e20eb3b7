' Two VerifySetID overloads make sure a setting row exists. The first works on
' Z_SYSTEM_GLOBAL_SETTING by SET_ID; the second works on GLOBAL_Setting_User by SET_ID and user.
' Each inserts DefaultValue, passed through CorrectSQLString with 50, only when no matching row
' exists, so repeated calls never overwrite a stored value.
Imports Ixleza.ElvaLia.SQLClient
Namespace Config
Public Class _Obsolete

    Public Shared Sub VerifySetID(ID As Double, DefaultValue As String)
        Using sqlR As New SQLCommand("IF NOT EXISTS(SELECT * FROM Z_SYSTEM_GLOBAL_SETTING WHERE  SET_ID=" & ID & ") BEGIN INSERT INTO Z_SYSTEM_GLOBAL_SETTING (SET_ID,SET_VALUE)  SELECT " & ID & ",'" & Utils.Strings.CorrectSQLString(DefaultValue, 50) & "' END ")
            sqlR.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub VerifySetID(ID As Double, IDUzivatel As Integer, DefaultValue As String)
        Using sqlR As New SQLCommand("IF NOT EXISTS(SELECT * FROM GLOBAL_Setting_User WHERE  SET_ID=" & ID & " AND SET_IDUser=" & IDUzivatel & ") BEGIN INSERT INTO GLOBAL_Setting_User (SET_ID, SET_IDUser, SET_VALUE)  SELECT " & ID & "," & IDUzivatel & ",'" & Utils.Strings.CorrectSQLString(DefaultValue, 50) & "' END ")
            sqlR.ExecuteNonQuery()
        End Using
    End Sub

End Class
End Namespace
