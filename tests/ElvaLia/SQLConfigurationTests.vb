Imports Ixleza.ElvaLia.SQLClient

''' <summary>
''' xUnit builds a fresh instance for each test and disposes it afterwards, so the shared
''' SQLConfiguration state is reset on both sides of every test.
''' </summary>
Public Class SQLConfigurationTests : Implements IDisposable

    Public Sub New()
        ' SQLConfiguration holds its state in shared members. Resetting here keeps a test from
        ' seeing values left by an earlier one.
        Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' All three slots are cleared, so a test that leaves the Secondary slot unset really sees
        ' it empty.
        For Each Source In {DataSourceType.Primary, DataSourceType.Secondary, DataSourceType.DMSRepository}
            SQLConfiguration.Configuration(Source) = Nothing
        Next
        SQLConfiguration.CustomConnectionEnabled = False
        ' With the user ID at -1, the second test expects the application name to read "user not
        ' logged in". ApplicationUser is not reset here.
        SQLConfiguration.ApplicationUserID = -1
        ' These three values form "App.2.1 (user - PC01)" as name.version (user - machine).
        SQLConfiguration.ApplicationName = "App"
        SQLConfiguration.ApplicationVersion = "2.1"
        SQLConfiguration.ApplicationMachine = "PC01"
    End Sub

    <Fact>
    Public Sub ConnectionStringsForPrimarySecondaryAndDMS()
        SQLConfiguration.Configuration(DataSourceType.Primary) = New SQLConfiguration("db1", "Erp", "sa", "pw")
        SQLConfiguration.Configuration(DataSourceType.DMSRepository) = New SQLConfiguration("db2", "Dms", "dms", "pw2") With {.Pooling = False}
        SQLConfiguration.ApplicationUserID = 5
        SQLConfiguration.ApplicationUser = "user"

        ' This string shows the defaults: a leading space, a tcp: prefix, a 5-second timeout, and
        ' pooling on with Min 0 and Max 10.
        Assert.Equal(" server=tcp:db1;Database=Erp;User ID=sa;password=pw;Connection Timeout=5;Pooling=true;Min Pool Size=0;Max Pool Size=10;Application name=App.2.1 (user - PC01)",
                     SQLConfiguration.ConnectionString(DataSourceType.Primary))
        ' Secondary has no configuration of its own, so it yields exactly the Primary string.
        Assert.Equal(SQLConfiguration.ConnectionString(DataSourceType.Primary), SQLConfiguration.ConnectionString(DataSourceType.Secondary))
        ' With Pooling False, the Min and Max Pool Size entries are left out entirely.
        Assert.Equal(" server=tcp:db2;Database=Dms;User ID=dms;password=pw2;Connection Timeout=5;Pooling=false;Application name=App.2.1 (user - PC01)",
                     SQLConfiguration.ConnectionString(DataSourceType.DMSRepository))
        ' The Primary entry reports DMS as enabled once a DMSRepository configuration exists. It
        ' reports Secondary as disabled because none was set.
        Assert.True(SQLConfiguration.Configuration(DataSourceType.Primary).DMSEnabled)
        Assert.False(SQLConfiguration.Configuration(DataSourceType.Primary).SecondaryEnabled)
    End Sub

    <Fact>
    Public Sub NoConfigurationNobodyLoggedInAndCustomString()
        ' With no configuration, the result is an empty string and the server counts as offline.
        Assert.Equal("", SQLConfiguration.ConnectionString(DataSourceType.Secondary))
        Assert.False(SQLServer.OnLine)

        Dim Config As New SQLConfiguration("db1", "Erp", "sa", "pw")
        ' This overload takes a configuration object directly, so it works before the object is
        ' registered in a slot.
        Assert.EndsWith(";Application name=App.2.1 (user not logged in  - PC01)", SQLConfiguration.ConnectionString(Config))

        SQLConfiguration.Configuration(DataSourceType.Primary) = Config
        SQLConfiguration.CustomConnectionString = "Server=x"
        ' The custom string is ignored until CustomConnectionEnabled is set.
        Assert.NotEqual("Server=x", SQLConfiguration.ConnectionString(DataSourceType.Primary))
        SQLConfiguration.CustomConnectionEnabled = True
        ' Once enabled, the custom string replaces the built one for every source, DMSRepository
        ' included, and OnLine turns true.
        Assert.Equal("Server=x", SQLConfiguration.ConnectionString(DataSourceType.DMSRepository))
        Assert.True(SQLServer.OnLine)
    End Sub

End Class
