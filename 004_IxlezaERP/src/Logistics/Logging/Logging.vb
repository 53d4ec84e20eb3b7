' Writes a timestamped text entry to the DOPRAVA_RoutePlan_Log table. Every call first creates the
' table if it is missing, then inserts the row, using the same command for both steps. Any
' exception is caught and discarded, so logging never reaches the caller as an error, and a failed
' write leaves no trace. AddLog does not read LoggingEnable.
Imports Ixleza.ElvaLia.SQLClient

Namespace Logistics.Logging
    Public Class Logging

        Public Const LoggingEnable As Boolean = True

        Public Shared Sub AddLog(Text As String)

            Try
                Using SC As New SQLCommand
                    ' The existence check runs before every insert, so the insert never targets a
                    ' missing table.
                    SC.CommandText = " if not exists (select * from sysobjects where name='DOPRAVA_RoutePlan_Log' and xtype='U') "
                    SC.CommandText &= " CREATE TABLE [dbo].[DOPRAVA_RoutePlan_Log]( "
                    SC.CommandText &= " [ID] [int] IDENTITY(1,1) NOT NULL, "
                    SC.CommandText &= " [timestamp] [datetime] NULL, "
                    SC.CommandText &= " [LogText] [nvarchar](max) NULL "
                    SC.CommandText &= " ) ON [PRIMARY] "
                    SC.ExecuteNonQuery()

                    ' The text is placed inline after passing through CorrectSQLString with 250.
                    ' The timestamp is the local clock, sent as a parameter.
                    SC.CommandText = "INSERT INTO DOPRAVA_RoutePlan_Log(timestamp,Logtext) VALUES(@timestamp,'" & NSCore.SQLClient.Utils.Strings.CorrectSQLString(Text, 250) & "')"
                    SC.AddParameter("timestamp", SqlDbType.DateTime, DateTime.Now)
                    SC.ExecuteNonQuery()

                End Using
            Catch ex As Exception
            End Try
        End Sub

    End Class

End Namespace
