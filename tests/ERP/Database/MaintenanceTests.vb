' Checks how ListToSQL filters IDs and how choosing a maintenance profile sets the cleanup
' switches.
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Database.Maintenance

Public Class MaintenanceTests

    <Fact>
    Public Sub ListToSQLKeepsOnlyValidIDs()
        ' Negative IDs are dropped from the list; when none remain the result is an empty string.
        Assert.Equal("3,7", Utils.ListToSQL(New List(Of Integer) From {3, -1, 7}))
        Assert.Equal("", Utils.ListToSQL(New List(Of Integer) From {-5}))
    End Sub

    <Fact>
    Public Sub ProfilesSwitchTheCleanupsTheyName()
        Dim config As New EngineConfiguration With {.ClearInvalidReplacingTimeout = 45}
        ' Choosing a profile switches the cleanups it covers, while a value set beforehand, the 45
        ' timeout, is kept across both profiles.
        config.Profile = EngineConfiguration.Profiles._DailyMaintenance
        Assert.False(config.ClearInvalidProducts)
        Assert.False(config.ClearShopBasket)
        Assert.True(config.ClearEmailHistory)
        config.Profile = EngineConfiguration.Profiles._WeekMaintenance
        Assert.True(config.ClearInvalidProducts)
        Assert.True(config.ClearShopBasket)
        Assert.Equal(45, config.ClearInvalidReplacingTimeout)
    End Sub

End Class
