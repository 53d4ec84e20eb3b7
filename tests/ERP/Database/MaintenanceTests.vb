Imports Ixleza.ERP.Database

Public Class MaintenanceTests

    <Fact>
    Public Sub ListToSQLKeepsOnlyValidIDs()
        Assert.Equal("3,7", Utils.ListToSQL(New List(Of Integer) From {3, -1, 7}))
        Assert.Equal("", Utils.ListToSQL(New List(Of Integer) From {-5}))
    End Sub

End Class
