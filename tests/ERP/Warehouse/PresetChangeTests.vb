Imports Ixleza.ERP.Warehouse.Inventory

Public Class PresetChangeTests

    <Fact>
    Public Sub PresetUpsertWritesOnlyTheSetColumns()
        ' The protocol item ID -1 produces no DELETE, and the two Nothing values leave those
        ' fields unset, so only supplier 5 and price 12.5 reach the SQL.
        Dim Change As New PresetChange(7, 3, -1, 5, 12.5D, Nothing, Nothing)
        Dim Sql As String = Change.GetUpdateString()
        ' The single string holds an UPDATE followed by an INSERT of the same values, with the
        ' price written to four decimals: 12.5 becomes 12.5000.
        Assert.Contains("UPDATE INVENTURA_Dynamic_Inventory_PresetItem SET  PresetSupplierID = 5 ,  PresetUnitPrice = 12.5000  WHERE InventoryID = 7 AND ProductGroupID = 3", Sql)
        Assert.Contains("INSERT INTO INVENTURA_Dynamic_Inventory_PresetItem (InventoryID, ProductGroupID , PresetSupplierID, PresetUnitPrice)", Sql)
        Assert.Contains("VALUES (7, 3, 5 , 12.5000 )", Sql)
    End Sub

    <Fact>
    Public Sub ProtocolItemIsDeletedWhenIgnoredAndUntouchedWhenNothingIsSet()
        ' Protocol item 40 with True as the sixth argument makes the whole output a single DELETE;
        ' the supplier 5 given here is not written at all.
        Dim Change As New PresetChange(7, 3, 40, 5, Nothing, True, "x")
        Assert.Equal("DELETE FROM INVENTURA_Dynamic_Protocol_Item WHERE ID = 40", Change.GetUpdateString().Trim())
        ' Resetting all four values leaves nothing set, and the result is then an empty string,
        ' without even the DELETE.
        Change.ResetValues(True, True, True, True)
        Assert.Equal("", Change.GetUpdateString())
    End Sub

End Class
