Imports Ixleza.ERP

Public Class LicenceTests

    <Fact>
    Public Sub WithoutALoadedLicenceEveryLicensedModuleIsDenied()
        ' Precondition: nothing in the test process has loaded a licence.
        Assert.False(Session.Info.Licence.LicenceLoaded)
        For Each Key As String In {"TACDOC_SEARCH", "ADVCOMP", "GRAFY_OBRATY", "CROSS_FIND", "DOCHAZKA_LABEL", "MZDY_NAVRH", "SKLAD_UMISTENI", "UCTO_DENIK"}
            ' The key is the assertion message, so a failure names the module that was allowed.
            Assert.False(Licencing.UI.GetMainMenuItemAvailability(Key), Key)
        Next
    End Sub

End Class
