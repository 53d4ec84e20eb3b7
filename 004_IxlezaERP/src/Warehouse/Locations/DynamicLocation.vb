' Maintains dynamic product-group locations per position and warehouse in
' SKLAD_Karty_Umisteni_Dynamicke, and records their quantity movements. GetLocationID finds,
' revives or creates the location row and returns its ID. AddQuantity and SubtractQuantity expect
' that ID as LocationID. Each quantity change first fills a movement row in
' SKLAD_Karty_Umisteni_Dynamicke_Pohyby, then adjusts the stored quantity and may archive or
' revive the location in the same SQL batch. Failures are logged and reported as -1 or False
' rather than thrown.
Imports System
Imports System.Data.SqlClient
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.TypeExtensions
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Controls
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Warehouse.Repositories
Imports SQLCommand = Ixleza.ElvaLia.SQLClient.SQLCommand
Imports Utils = Ixleza.ElvaLia.SQLClient.Utils

Namespace Warehouse.Locations

    Public Class DynamicLocation

        Public Shared Function GetLocationID(ProductGroupID As Integer, PositionID As Integer, WarehouseID As Integer) As Integer
            ' Non-positive group or position IDs return -1 without touching the database;
            ' WarehouseID is not checked here.
            If ProductGroupID <= 0 Or PositionID <= 0 Then Return -1
            Using DBCommand As New SQLCommand
                Try
                    ' Dynamicke umisteni vytvareni pridani pozice

                    DBCommand.CommandText = "
	IF EXISTS(SELECT * FROM SKLAD_Karty_Umisteni_Dynamicke WITH (NOLOCK) WHERE ID_Skupina = " & ProductGroupID & " AND ID_Pozice = " & PositionID & " AND ID_Sklad = " & WarehouseID & " AND IsDeleted = 0)	
		BEGIN 
			SELECT Min(ID) FROM SKLAD_Karty_Umisteni_Dynamicke WITH (NOLOCK) WHERE ID_Skupina = " & ProductGroupID & " AND ID_Pozice = " & PositionID & " AND ID_Sklad = " & WarehouseID & " AND IsDeleted = 0	
		END
	ELSE 
		BEGIN 
			IF EXISTS(SELECT * FROM SKLAD_Karty_Umisteni_Dynamicke WITH (NOLOCK) WHERE ID_Skupina = " & ProductGroupID & " AND ID_Pozice = " & PositionID & " AND ID_Sklad = " & WarehouseID & " AND IsDeleted = 1)	
				BEGIN 
					UPDATE TOP (1)	SKLAD_Karty_Umisteni_Dynamicke 
					SET				IsDeleted = 0 
					WHERE			ID_Skupina = " & ProductGroupID & " AND ID_Pozice = " & PositionID & " AND ID_Sklad = " & WarehouseID & " AND IsDeleted = 1 
					
					SELECT Min(ID) FROM SKLAD_Karty_Umisteni_Dynamicke WITH (NOLOCK) WHERE ID_Skupina = " & ProductGroupID & " AND ID_Pozice = " & PositionID & " AND ID_Sklad = " & WarehouseID & " AND IsDeleted = 0	
				END 
			ELSE 
				BEGIN 
					INSERT INTO SKLAD_Karty_Umisteni_Dynamicke ( ID_Skupina, ID_Sklad, ID_Pozice, Qty, DateCreated, DateUpdated, IDUserCreated, IDUserUpdated, IsDeleted )	
					OUTPUT Inserted.ID 
					VALUES (" & ProductGroupID & ", " & WarehouseID & ", " & PositionID & ", 0, GetDate(), GetDate(), " & Session.Info.User.ID & ", " & Session.Info.User.ID & ", 0)
				END 
		END 
	"
                    Dim Value As Integer = -1
                    Value = DBCommand.ScalarInt32(-1)
                    ' Any non-positive scalar becomes -1, the same value used for invalid input
                    ' and for errors.
                    If Value <= 0 Then
                        Return -1
                    End If
                    Return Value

                Catch ex As Exception
                    Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return -1
                End Try
            End Using
        End Function

        Public Shared Function SubtractQuantity(
			ByVal LocationID As Integer, 
			ByVal QuantityRemove As Integer, 
			ByVal IDType As DynamicLocationMovementType,
			ByVal BasketItemID As Integer,
			ByVal DocumentID As Integer,
			ByVal DocumentItemID As Integer,
			ByVal TransferID As Integer,
			ByVal TransferItemID As Integer
		) As Boolean
            ' Delegates with the sign flipped, so removing 4 calls AddQuantity with -4. A negative
            ' QuantityRemove therefore adds stock.
            Return AddQuantity(LocationID, -1 * QuantityRemove, IDType, BasketItemID, DocumentID, DocumentItemID, TransferID, TransferItemID)
        End Function

        Public Shared Function AddQuantity(
			ByVal LocationID As Integer, 
			ByVal QuantityAdd As Integer, 
			ByVal IDType As DynamicLocationMovementType,
			ByVal BasketItemID As Integer,
			ByVal DocumentID As Integer,
			ByVal DocumentItemID As Integer,
			ByVal TransferID As Integer,
			ByVal TransferItemID As Integer
		) As Boolean
            Using DBCommand As New SQLCommand
                Try
					' ZAPIS DO TABULKY DYNAMICKYCH POHYBU 
					Dim MovementID As Integer = Table.AddRow("SKLAD_Karty_Umisteni_Dynamicke_Pohyby")

					' In the second UPDATE, Qty inside the CASE still holds the pre-update value,
					' so the test is on the new quantity. For example, a deleted row at 0
					' receiving 3 ends at 3 and is revived. A result of 0 or below leaves
					' IsDeleted as it was. An active row that lands exactly on 0 is then archived
					' when its position has AutoArchivate = 1 or Expedition = 2.
					DBCommand.CommandText = "
	UPDATE		SKLAD_Karty_Umisteni_Dynamicke_Pohyby 
	SET			ID_Location = " & LocationID & ", 
				ID_Type = " & IDType & ", 
				QtyAdd = " & Utils.Numeric.ToSQLFormat(QuantityAdd) & ", 
				DateUpdated = GetDate(), 
				IDUserUpdated = " & Session.Info.User.ID & ", 
				ID_BasketItem = " & BasketItemID & ", 
				ID_Document = " & DocumentID & ", 
				ID_DocumentItem = " & DocumentItemID & ", 
				ID_Transfer = " & TransferID & ", 
				ID_TransferItem = " & TransferItemID & " 
	WHERE		ID = " & MovementID & "
	
	UPDATE		SKLAD_Karty_Umisteni_Dynamicke 
	SET			Qty= Qty + (" & QuantityAdd & "), 
				IsDeleted = CASE WHEN Qty + (" & QuantityAdd & ") > 0 THEN 0 ELSE IsDeleted END, 
				DateUpdated=GetDate(), 
				IDUserUpdated=" & Session.Info.User.ID & "
	WHERE		ID=" & LocationID & "
   
	IF EXISTS(SELECT * FROM SKLAD_Karty_Umisteni_Dynamicke with (nolock) WHERE ID = " & LocationID & " AND Qty = 0 AND IsDeleted = 0) 
	BEGIN 
		IF EXISTS(SELECT * FROM SKLAD_CIS_Pozice with (nolock) WHERE ID = (SELECT ID_Pozice FROM SKLAD_Karty_Umisteni_Dynamicke with (nolock) WHERE ID = " & LocationID & ") 
									AND  (AutoArchivate = 1 OR Expedition = " & 2 & ") ) 
		BEGIN 
			UPDATE		SKLAD_Karty_Umisteni_Dynamicke 
			SET			IsDeleted = 1, 
						DateUpdated=GetDate(), 
						IDUserUpdated=" & Session.Info.User.ID & "
			WHERE		ID=" & LocationID & "
		END 
	END 
	 
	"
                    DBCommand.ExecuteNonQuery()
                    ' True means the batch ran without error; an UPDATE matching no location row
                    ' does not raise one.
                    Return True
                Catch ex As Exception
                    Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Using
        End Function

        Public Shared Function GetQuantity(
			ByVal IDType As DynamicLocationMovementType,
			ByVal BasketItemID As Integer,
			ByVal DocumentID As Integer,
			ByVal DocumentItemID As Integer,
			ByVal TransferID As Integer,
			ByVal TransferItemID As Integer
		) As Integer
            Using DBCommand As New SQLCommand
                Try
                    Return -1

                Catch ex As Exception
                    Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try
            End Using
        End Function

    End Class

End Namespace
