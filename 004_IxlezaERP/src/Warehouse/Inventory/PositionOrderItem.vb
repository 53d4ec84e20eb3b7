' Adds, deletes and reads rows of INVENTURA_Dynamic_Order_Item, each tying a quantity of a product
' group to an order and a location. InsertPositionOrderItem first resolves the location from
' product group, position and warehouse. It then takes a new row ID from AddRow and fills that row
' with a second UPDATE. If any step after the row ID exists fails, it calls
' DeletePositionOrderItem so no half-filled row remains. Every method catches and logs its own
' exceptions, and the functions report failure by returning -1 rather than throwing.
Imports Ixleza.ERP.Errors

Namespace Warehouse.Inventory

    Public Class PositionOrderItem

        ''' <summary>
        ''' Points one existing item at another location. An item ID of zero or below is skipped
        ''' without touching the database. Errors are logged and swallowed, so the caller gets no
        ''' signal that the update did not happen.
        ''' </summary>
        Private Shared Sub SetLocationIDForPositionOrderItemID(ByVal PositionOrderItemID As Int32, ByVal LocationID As Int32)
            Using sc_SetQantityForK As New Ixleza.ElvaLia.SQLClient.SQLCommand
                Try
                    If PositionOrderItemID > 0 Then
                        sc_SetQantityForK.CommandText = " 
	UPDATE		INVENTURA_Dynamic_Order_Item 
	SET			LocationID = " & LocationID & " 
	WHERE		ID = " & PositionOrderItemID & " "
                        sc_SetQantityForK.ExecuteNonQuery()
                    End If
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Returns the new item ID, or -1 if the location lookup, the row creation or the update
        ''' fails. Example: if AddRow yields 57 and the UPDATE then throws, the catch deletes row 57
        ''' and returns -1. If AddRow yields 0, the explicit exception below is raised, nothing is
        ''' deleted, and -1 is returned.
        ''' </summary>
        Public Shared Function InsertPositionOrderItem(ByVal PositionOrderID As Int32, ByVal WarehouseID As Int32, ByVal PositionID As Int32, ByVal ProductGroupID As Int32, ByVal Quantity As Double) As Int32
            Using sc_InsertPositionOrderItem As New Ixleza.ElvaLia.SQLClient.SQLCommand
                ' Starts at -1 so the catch block can tell whether a row was created before the
                ' failure and must be removed.
                Dim ID As Int32 = -1
                Try
                    'Find or create Location ID
                    Dim LocationID As Int32 = Ixleza.ERP.Warehouse.Locations.DynamicLocation.GetLocationID(ProductGroupID, PositionID, WarehouseID)
                    'Create ID
                    ID = CInt(ERP.Database.Table.AddRow("INVENTURA_Dynamic_Order_Item"))
                    ' Only a positive value counts as a created row. Anything else becomes an
                    ' exception, so it goes through the same logging and -1 path as other
                    ' failures.
                    If ID > 0 Then
                        'ID is created -> update data
                        sc_InsertPositionOrderItem.CommandText = "
	UPDATE		INVENTURA_Dynamic_Order_Item 
	SET			OrderID = @OrderID, 
				InsertedDate = GetDate(), 
				InsertedTerminalSN = @InsertedTerminalSN, 
				InsertedUserID = @InsertedUserID, 
				LocationID = @LocationID, 
				ProductGroupID = @ProductGroupID, 
				Quantity = @Quantity 
	WHERE		ID = @ID "

                        sc_InsertPositionOrderItem.Parameters.AddWithValue("@OrderID", PositionOrderID)
                        ' The audit columns come from the current session: the machine name as
                        ' terminal and the user ID as inserter. InsertedDate is set by the
                        ' server's GetDate().
                        sc_InsertPositionOrderItem.Parameters.AddWithValue("@InsertedTerminalSN", Session.Info.Machine.MachineName)
                        sc_InsertPositionOrderItem.Parameters.AddWithValue("@InsertedUserID", Session.Info.User.ID)
                        sc_InsertPositionOrderItem.Parameters.AddWithValue("@LocationID", LocationID)
                        sc_InsertPositionOrderItem.Parameters.AddWithValue("@ProductGroupID", ProductGroupID)
                        sc_InsertPositionOrderItem.Parameters.AddWithValue("@Quantity", Quantity)
                        sc_InsertPositionOrderItem.Parameters.AddWithValue("@ID", ID)
                        sc_InsertPositionOrderItem.ExecuteNonQuery()
                        Return ID
                    Else
                        Throw New Exception("Dynamic Inventory Order Item ID could not be created.")
                    End If
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    ' DeletePositionOrderItem catches and logs its own errors, so this cleanup
                    ' cannot stop the -1 from being returned.
                    If ID > 0 Then DeletePositionOrderItem(ID)
                    Return -1
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Removes one item row by ID; an ID that does not exist simply deletes nothing. Exceptions
        ''' are logged and not rethrown.
        ''' </summary>
        Public Shared Sub DeletePositionOrderItem(ByVal PositionOrderItemID As Int32)
            Using sc_DeletePositionOrderItemID As New Ixleza.ElvaLia.SQLClient.SQLCommand
                Try
                    sc_DeletePositionOrderItemID.CommandText = "
	DELETE FROM	INVENTURA_Dynamic_Order_Item 
	WHERE		ID = @ID "
                    sc_DeletePositionOrderItemID.Parameters.AddWithValue("@ID", PositionOrderItemID)
                    sc_DeletePositionOrderItemID.ExecuteNonQuery()
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Looks up the order that an item belongs to. Returns -1 only when the query throws.
        ''' </summary>
        Public Shared Function GetPositionOrderID(ByVal PositionOrderItemID As Int32) As Int32
            Using sc_GetBlizzardPositionOrderID As New Ixleza.ElvaLia.SQLClient.SQLCommand
                Try
                    sc_GetBlizzardPositionOrderID.CommandText = "
	SELECT		OrderID 
	FROM		INVENTURA_Dynamic_Order_Item 
	WHERE		ID = @ID "
                    sc_GetBlizzardPositionOrderID.Parameters.AddWithValue("@ID", PositionOrderItemID)
                    Return sc_GetBlizzardPositionOrderID.ScalarInt32
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return -1
                End Try
            End Using
        End Function

    End Class

End Namespace
