' Checks that a VAT rate list built from two rates is indexed by rate type, and that a type with
' no rate in the list gives an entry whose ID is _notset.
Imports Ixleza.ERP.Accounting
Imports Ixleza.ElvaLia.Culture

Public Class VATRateTests

    <Fact>
    Public Sub RateListFindsRatesByTypeID()
        Dim Rates As New VATRateListInfo(CountryModels.CzechRepublic, New List(Of VATRateInfo) From {
            New VATRateInfo(VATRateTypes.Standard, "Základní", 21D), New VATRateInfo(VATRateTypes.Reduced1st, "Snížená", 12D)})
        ' Indexed by Reduced although the list was built with Reduced1st; the test expects this
        ' lookup to find the 12 % rate.
        Dim Reduced = Rates.Rates(CInt(VATRateTypes.Reduced))
        Assert.Equal(12D, Reduced.Value)
        ' NameWithValue puts the value with one decimal, formatted in the current culture, before
        ' "% ... " and the name.
        Assert.Equal(12D.ToString("#0.0") & "% ... Snížená", Reduced.NameWithValue)
        Assert.Equal(VATRateTypes._notset, Rates.Rates(CInt(VATRateTypes.Zero)).ID)
    End Sub

End Class
