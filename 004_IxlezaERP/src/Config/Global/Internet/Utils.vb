' Stamps the current database time into SHOP_Configuration_LastUpdateInfo, inserting a row with ID
' 1 when the table is empty and otherwise updating it.
Namespace Config.Global.Internet

    ''' <summary>
    ''' Pomocná třída s metodami pro práci s globálním nastavením eshopu
    ''' </summary>
    Public Class Utils

        Public Shared Sub RestartEshopConfigurations()
            Try
                Using dc As New NSCore.SQLClient.SQLCommand
                    ' The UPDATE has no WHERE clause, so every row in the table gets the new
                    ' LastChangeDate, not only ID 1.
                    dc.CommandText &= "IF NOT EXISTS (SELECT * from SHOP_Configuration_LastUpdateInfo) "
                    dc.CommandText &= "BEGIN "
                    dc.CommandText &= "     INSERT INTO SHOP_Configuration_LastUpdateInfo (ID, LastChangeDate) SELECT 1, GETDATE() "
                    dc.CommandText &= "END "
                    dc.CommandText &= "ELSE "
                    dc.CommandText &= "BEGIN "
                    dc.CommandText &= "     UPDATE SHOP_Configuration_LastUpdateInfo SET LastChangeDate = GETDATE() "
                    dc.CommandText &= "End "

                    dc.ExecuteNonQuery(3)
                End Using
            Catch ex As Exception
                ' Failures are logged and swallowed, so callers get no sign that the timestamp was
                ' not written.
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

    End Class

End Namespace
