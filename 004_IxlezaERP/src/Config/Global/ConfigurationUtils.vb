' Records and checks when a configuration was last changed, using one row per ConfigurationID in
' GLOBAL_Configuration_LastUpdateInfo in the configuration database. Code that changes a
' configuration calls ResetConfigurationCache, which stamps the row with the server time. Code
' holding a cached copy calls HasBeenResetedSince with the time it loaded that copy, and reloads
' when the result is True.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Config.Global
	Public Class ConfigurationUtils

		''' <summary>
		''' The numeric values are the row IDs stored in the table, so changing a number separates
		''' the member from its existing row.
		''' </summary>
		Public Enum ConfigurationID
			EshopV8 = 1
			EshopV9B2B = 2
			EshopV9B2C = 3
			WarehouseWebService = 4
		End Enum

		''' <summary>
		''' Creates the row on first use and otherwise overwrites its date. Any database error is
		''' logged and swallowed, so callers get no signal that the stamp failed.
		''' </summary>
		Public Shared Sub ResetConfigurationCache(ByVal ConfigurationID As ConfigurationID)
			Try
				Using cmd As New Ixleza.ElvaLia.SQLClient.SQLCommand
					' zajištění vytvoření pokud neexistuje
					cmd.CommandText = " 
	DECLARE @ConfigurationID INT = " & CInt(ConfigurationID) & " 
	
	IF NOT EXISTS (SELECT * from GLOBAL_Configuration_LastUpdateInfo WITH (NOLOCK) WHERE ID = @ConfigurationID) 
		BEGIN 
			INSERT INTO GLOBAL_Configuration_LastUpdateInfo (ID, LastChangeDate) SELECT @ConfigurationID, GETDATE() 
		END 
	ELSE 
		BEGIN 
			UPDATE GLOBAL_Configuration_LastUpdateInfo SET LastChangeDate = GETDATE() WHERE ID = @ConfigurationID 
		End "

					cmd.ExecuteNonQuery(Ixleza.ElvaLia.NSCoreOptions.DatabaseScope.Configuration)
				End Using
			Catch ex As Exception
				Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
			End Try
		End Sub

		Public Shared Function HasBeenResetedSince(ByVal ConfigurationID As ConfigurationID, ByVal LastLoaded As Date) As Boolean
			Try
				' A Nothing date means nothing has been loaded yet, so it counts as reset.
				' Returning here also keeps the default Date, which lies below the SQL datetime
				' range starting in 1753, out of the parameter.
				If LastLoaded = Nothing Then Return True
				Using cmd As New Ixleza.ElvaLia.SQLClient.SQLCommand
					cmd.CommandText = " 
	DECLARE @ConfigurationID INT = " & CInt(ConfigurationID) & " 
	
	IF NOT EXISTS (SELECT * from GLOBAL_Configuration_LastUpdateInfo WITH (NOLOCK) WHERE ID = @ConfigurationID) 
		BEGIN 
			SELECT 0 
		END 
	ELSE 
		BEGIN 
			SELECT		CASE WHEN LastChangeDate > " & cmd.AddParameter("LastLoaded", SqlDbType.DateTime, LastLoaded) & " THEN 1 ELSE 0 END  
			FROM		GLOBAL_Configuration_LastUpdateInfo WITH (NOLOCK) 
			WHERE		ID = @ConfigurationID 
		END "

					' The script yields 1 only when the stored date is strictly later than
					' LastLoaded. A missing row yields 0, so a configuration that was never reset
					' reads as unchanged.
					Return cmd.ExecuteScalar(Ixleza.ElvaLia.NSCoreOptions.DatabaseScope.Configuration).ToString.ToInt32 = 1
				End Using
			Catch ex As Exception
				' On any error the cached copy is treated as still current.
				Ixleza.ERP.Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
				Return False
			End Try
		End Function

	End Class
End Namespace
