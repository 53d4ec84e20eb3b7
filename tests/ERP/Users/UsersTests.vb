Imports Ixleza.ElvaLia.Security
Imports Ixleza.ERP
Imports Ixleza.ERP.Users

Public Class UsersTests

    <Fact>
    Public Sub LoginWithoutNameOrPasswordIsRefusedBeforeTheDatabase()
        ' Each blank field gives its own status, and both are expected without any database in the
        ' test host.
        Assert.Equal(AuthorizeStatuses.LoginNotSpecified, New Credentials("", "secret").Authorize.Status)
        Assert.Equal(AuthorizeStatuses.PasswordNotSpecified, New Credentials("admin", "").Authorize.Status)
    End Sub

    <Fact>
    Public Sub ServerInterfaceIsGrantedEveryRight()
        ' Session.Info.User is shared state. The previous user is restored in Finally, so a
        ' failing assert cannot leave the server user in place for later tests.
        Dim Previous As SessionUser = Session.Info.User
        Try
            Session.Info.User = New SessionUser(5, 5, -1, "server", "", False, "", 0, 0, AuthorizeMethods.UserPassword, InterfaceTypes.Server)
            ' The user is built in memory with interface type Server, and the rights check is
            ' expected to pass for it.
            Assert.True(Access.Controler.OveritOpravneni(4711))
        Finally
            Session.Info.User = Previous
        End Try
    End Sub

End Class
