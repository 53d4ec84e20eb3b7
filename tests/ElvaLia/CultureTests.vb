Imports Ixleza.ElvaLia.Culture

Public Class CultureTests

    ' The ERP's country list names each country the same way, through InitializeCountry.
    Private Class NamedCountryList : Inherits CountryList
        ''' <summary>
        ''' Passes Languages.cs as the language of every test list.
        ''' </summary>
        Public Sub New(Primary As Countries, Accessible As List(Of Integer), Filter As CountryListOptions)
            MyBase.New(Primary, Accessible, Filter, Languages.cs)
        End Sub
        ''' <summary>
        ''' Naming each country after its enum member keeps the name assertions independent of any
        ''' translated text.
        ''' </summary>
        Public Overrides Sub InitializeCountry(ByRef Info As CountryInfo, Lang As Languages)
            Info.Name = Info.Country.ToString()
        End Sub
    End Class

    <Fact>
    Public Sub CountriesListsAndCurrencies()
        Dim Czech As New CountryInfo(Countries.CzechRepublic)
        Assert.Equal({"CZ", "+420"}, {Czech.ISOAlpha2, Czech.PhonePrefix})
        Assert.Equal(Currencies.CZK, Czech.Currency)
        Assert.Equal(CountryGroups.EHS, Czech.Group)
        Assert.Equal(Languages.ro, New CountryInfo(Countries.Romania).Lang)
        Assert.Equal({"LV", "EHS"}, {New CountryInfo(Countries.Latvia).ISOAlpha2, New CountryInfo(Countries.Latvia).Group.ToString()})
        Assert.Equal("LT", New CountryInfo(Countries.Lithuania).ISOAlpha2)
        Assert.Equal("+216", New CountryInfo(Countries.Tunisko).PhonePrefix)
        ' Neighbours is compared as an ordered list, so its order is part of what the test fixes.
        Assert.Equal(New List(Of Countries) From {Countries.Austria, Countries.Germany, Countries.Poland, Countries.Slovakia}, Czech.Neighbours)

        ' Hungary is passed as an Integer from the enum. The expected names show the order:
        ' primary, then accessible countries, then neighbours.
        Dim List As New NamedCountryList(Countries.CzechRepublic, New List(Of Integer) From {Countries.Hungary}, CountryListOptions.Primary_Accessible_Neighbours)
        Assert.Equal({"CzechRepublic", "Hungary", "Austria", "Germany", "Poland", "Slovakia"}, List.Select(Function(C) C.Name))
        ' The first three entries carry the flags primary, preffered for the accessible Hungary,
        ' and neighbour for Austria.
        Assert.Equal(New List(Of CountryInfoFlags) From {CountryInfoFlags.primary, CountryInfoFlags.preffered, CountryInfoFlags.neighbour}, List.Take(3).Select(Function(C) C.Flag))

        Dim Euro As New CurrencyInfo(Currencies.EUR, "Euro", "# ##0.00", "")
        Assert.Equal({"EUR", "EUR"}, {Euro.Zkratka, Euro.Symbol})
    End Sub

    <Fact>
    Public Sub ListFiltersAndNeighboursByIsoCode()
        ' Nothing is accepted for the accessible countries, and Primary alone yields only the
        ' primary country.
        Assert.Equal(New List(Of Countries) From {Countries.CzechRepublic}, New NamedCountryList(Countries.CzechRepublic, Nothing, CountryListOptions.Primary).Select(Function(C) C.Country))
        ' Empty yields no entries, yet PrimaryCountry is still the country passed in.
        Dim Empty As New NamedCountryList(Countries.Poland, Nothing, CountryListOptions.Empty)
        Assert.Empty(Empty)
        Assert.Equal(Countries.Poland, Empty.PrimaryCountry.Country)
        ' All lists every country, which the test expects to be more than 200.
        Assert.True(New NamedCountryList(Countries.CzechRepublic, Nothing, CountryListOptions.All).Count > 200)

        Assert.Equal(New List(Of Countries) From {Countries.Austria, Countries.Croatia, Countries.Hungary, Countries.Italy}, New CountryInfo(Countries.Slovenia).Neighbours)
        ' Slovenia lists Austria and Austria lists Slovenia, so the relation is checked from both
        ' sides.
        Assert.Contains(Countries.Slovenia, New CountryInfo(Countries.Austria).Neighbours)
        Assert.Contains(Countries.Kazachstán, New CountryInfo(Countries.Russia).Neighbours)
        Assert.Contains(Countries.Gruzie, New CountryInfo(Countries.Russia).Neighbours)
        ' Turky is expected to have no neighbours at all.
        Assert.Empty(New CountryInfo(Countries.Turky).Neighbours)
    End Sub

    <Fact>
    Public Sub ASecondListFlagsItsOwnPrimaryAndNeighbours()
        ' Earlier is built only so that a list flagging CzechRepublic as primary exists before
        ' Second is built.
        Dim Earlier As New NamedCountryList(Countries.CzechRepublic, Nothing, CountryListOptions.Primary)
        Dim Second As New NamedCountryList(Countries.Slovakia, New List(Of Integer), CountryListOptions.Primary_Accessible_Neighbours)
        ' In Second, the Czech entry must be flagged as a neighbour of Slovakia, not as primary as
        ' in the earlier list.
        Assert.Equal(CountryInfoFlags.neighbour, Second.First(Function(C) C.Country = Countries.CzechRepublic).Flag)
    End Sub

End Class
