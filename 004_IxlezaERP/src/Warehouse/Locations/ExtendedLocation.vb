' Ensures that an active link between a product group, a position and a warehouse exists in
' SKLAD_Karty_Skupiny_Pozice. A soft-deleted link is revived before any new one is inserted.
' Nothing is returned, and errors are only logged.
Imports System
Imports System.Data.SqlClient
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Controls
Imports Ixleza.ElvaLia.TypeExtensions
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Errors
Imports SQLCommand = Ixleza.ElvaLia.SQLClient.SQLCommand

Namespace Warehouse.Locations

    Public Class ExtendedLocation

        Public Shared Sub CreateLocationID(ProductGroupID As Integer, PositionID As Integer, WarehouseID As Integer)
            ' Non-positive group or position IDs skip the database entirely.
            If ProductGroupID <= 0 Or PositionID <= 0 Then Return
            Using DBCommand As New SQLCommand
                Try
                    ' An existing active link leaves everything unchanged. A revived row has
                    ' Deleted cleared and Deleted_Date nulled, while Deleted_IDUser receives the
                    ' current user. A new row takes ID max(ID)+1, or 1 on an empty table, with
                    ' Deleted_IDUser set to -1.
                    DBCommand.CommandText = "
	IF NOT EXISTS(SELECT * FROM SKLAD_Karty_Skupiny_Pozice WITH (NOLOCK) WHERE ID_Skupina = " & ProductGroupID & " AND ID_Pozice = " & PositionID & " AND ID_Sklad = " & WarehouseID & " AND Deleted = 0)	
		BEGIN 
			IF EXISTS(SELECT * FROM SKLAD_Karty_Skupiny_Pozice WITH (NOLOCK) WHERE ID_Skupina = " & ProductGroupID & " AND ID_Pozice = " & PositionID & " AND ID_Sklad = " & WarehouseID & " AND Deleted = 1)	
				BEGIN 
					UPDATE TOP (1)	SKLAD_Karty_Skupiny_Pozice 
					SET				Deleted = 0, 
									Deleted_Date = NULL, 
									Deleted_IDUser = " & Session.Info.User.ID & " 
					WHERE			ID_Skupina = " & ProductGroupID & " AND ID_Pozice = " & PositionID & " AND ID_Sklad = " & WarehouseID & " AND Deleted = 1 
				END 
			ELSE 
				BEGIN 
					INSERT INTO SKLAD_Karty_Skupiny_Pozice (ID, ID_Skupina, ID_Sklad, ID_Pozice,  Created_Date, Created_IDUser, Deleted, Deleted_Date, Deleted_IDUser )	
					VALUES ((isnull((select max(ID) from SKLAD_Karty_Skupiny_Pozice), 0) + 1), " & ProductGroupID & ", " & WarehouseID & ", " & PositionID & ", GetDate(), " & Session.Info.User.ID & ", 0, NULL, -1)
				END 
		END 
	"
                    DBCommand.ExecuteNonQuery()
                Catch ex As Exception
                    Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Using
        End Sub

    End Class

End Namespace
