' Checks that Languages.cs has a flag image 16 pixels wide, that Languages.gr has none, and the
' symbol returned for CZK.
Imports Ixleza.ElvaLia.Culture

Public Class ERPCultureTests

    <Fact>
    Public Sub LanguageFlagsComeFromTheResources()
        Dim Flag As System.Drawing.Image = Ixleza.ERP.Culture.Language.LanguageFlag(Languages.cs)
        Assert.NotNull(Flag)
        Assert.Equal(16, Flag.Width)
        Assert.Null(Ixleza.ERP.Culture.Language.LanguageFlag(Languages.gr))
        Assert.Equal("Kč", Ixleza.ERP.Culture.Currency.Info(Currencies.CZK).Symbol)
    End Sub

End Class
