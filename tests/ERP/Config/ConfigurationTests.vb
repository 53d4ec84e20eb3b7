' Exercises the Configuration(Of T) settings objects without a settings table behind them. Each
' test saves the Loaded flag and sets it to True before touching settings, then in Finally resets
' the settings to default and restores the saved flag, since the repository is shared by every
' test in the process. The tests cover a branch object falling back to the global value, list
' settings, typed and keyed shop settings, and defaults read before anything is assigned.
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Config.[Global].Internet

Public Class ConfigurationTests

    <Fact>
    Public Sub BranchReadsTheGlobalValueUntilItHasItsOwn()
        Dim WasLoaded As Boolean = ConfigurationRepository.Loaded
        ConfigurationRepository.Loaded = True
        Try
            ' Written on the global object O; branch object O(7) has no title of its own at this
            ' point.
            Configuration(Of ACIEmbedded).O.Title = New SortedList(Of Languages, String) From {{Languages.cs, "Katalog"}, {Languages.NeutralAndAgnostic, "Catalog"}}
            ' Branch 7 returns the global title because it holds none itself.
            Assert.Equal("Katalog", Configuration(Of ACIEmbedded).O(7).Title(Languages.cs))

            Configuration(Of ACIEmbedded).O(7).Title = New SortedList(Of Languages, String) From {{Languages.cs, "Pobočka"}}
            Assert.Equal("Pobočka", Configuration(Of ACIEmbedded).O(7).Title(Languages.cs))
            ' Giving branch 7 its own title leaves the global list unchanged, including the
            ' neutral entry that the branch list lacks.
            Assert.Equal("Catalog", Configuration(Of ACIEmbedded).O.Title(Languages.NeutralAndAgnostic))
        Finally
            ConfigurationRepository.ResetToDefault(False)
            ConfigurationRepository.Loaded = WasLoaded
        End Try
    End Sub

    <Fact>
    Public Sub AnEmptyIntegerListGivesNoItem()
        Dim WasLoaded As Boolean = ConfigurationRepository.Loaded
        ConfigurationRepository.Loaded = True
        Try
            ' An unassigned integer list reads as an empty list, not Nothing, since Assert.Empty
            ' would fail on Nothing.
            Assert.Empty(Configuration(Of [Global].Localization.CountryOptions).O.SupportedCountries)
            Configuration(Of [Global].Localization.CountryOptions).O.SupportedCountries = New List(Of Integer) From {3, 5}
            ' The assigned list reads back with the same items in the same order.
            Assert.Equal({3, 5}, Configuration(Of [Global].Localization.CountryOptions).O.SupportedCountries)
        Finally
            ConfigurationRepository.ResetToDefault(False)
            ConfigurationRepository.Loaded = WasLoaded
        End Try
    End Sub

    <Fact>
    Public Sub AssignedShopSettingsReadBack()
        Dim WasLoaded As Boolean = ConfigurationRepository.Loaded
        ConfigurationRepository.Loaded = True
        Try
            ' The same EshopV8 object is written through a named property, a keyed indexer and
            ' BooleanSetting, and each is read back.
            Dim Shop As EshopV8 = Configuration(Of EshopV8).O
            Shop.KatalogItemSupplierAlternateTextLong = "Dodavatel"
            Shop(20000003L, "") = "Skupina"
            Shop.BooleanSetting(20000031L, False) = True
            Assert.Equal("Dodavatel", Shop.KatalogItemSupplierAlternateTextLong)
            Assert.Equal("Skupina", Shop(20000003L, ""))
            ' Key 20000031 was set only through BooleanSetting, so this named property is expected
            ' to read that same key.
            Assert.True(Shop.ZobrazovatCislaSkupinvElektroKatalogu)

            ' EshopV9 is reached through O on every call; the following asserts check
            ' ShowLastBoughtProductsInBasket is true once the count is 4, and
            ' IsNumberTypeInSearchResultVisible stays false after the sorting flag is set.
            Configuration(Of EshopV9).O.MaxLastOrderProductsCount = 4
            Assert.Equal(4, Configuration(Of EshopV9).O.MaxLastOrderProductsCount)
            Assert.True(Configuration(Of EshopV9).O.ShowLastBoughtProductsInBasket)
            Configuration(Of EshopV9).O.GroupPriorityTakePrecedenceOverDistributionStockStateInSorting = True
            Assert.False(Configuration(Of EshopV9).O.IsNumberTypeInSearchResultVisible)
            ' Both ACI passwords are set so that WSPassword is shown to keep its own value and not
            ' the other one.
            Configuration(Of [Global].Catalogs.ACI).O.WSPassword = "sluzba"
            Configuration(Of [Global].Catalogs.ACI).O.RemoteControlPassword = "vzdalene"
            Assert.Equal("sluzba", Configuration(Of [Global].Catalogs.ACI).O.WSPassword)
            ' TecDocModel and ReverseTecDocModel get different titles; the assert checks the first
            ' is not overwritten by the second.
            Configuration(Of TecDocModel).O.ContentTitle = New SortedList(Of Languages, String) From {{Languages.cs, "Modely"}}
            Configuration(Of ReverseTecDocModel).O.ContentTitle = New SortedList(Of Languages, String) From {{Languages.cs, "Díly"}}
            Assert.Equal("Modely", Configuration(Of TecDocModel).O.ContentTitle(Languages.cs))
        Finally
            ConfigurationRepository.ResetToDefault(False)
            ConfigurationRepository.Loaded = WasLoaded
        End Try
    End Sub

    <Fact>
    Public Sub CurrencyDigitsAndMarginProtectionReadTheirSettings()
        Dim WasLoaded As Boolean = ConfigurationRepository.Loaded
        ConfigurationRepository.Loaded = True
        Try
            ' With nothing assigned, OchranaMinimalniMarzeSkupiny reads ProtiNCDodavatele.
            Assert.Equal([Global].Products.General.OchranaMinMarzeSkupiny.ProtiNCDodavatele, Configuration(Of [Global].Products.General).O.OchranaMinimalniMarzeSkupiny)
            Configuration(Of [Global].Localization.Rounding).O.CurrencyDigits = 3
            ' CurrencyDigits was assigned without a currency and is read here for EUR, so the
            ' single assigned value applies to that currency.
            Assert.Equal(3, Configuration(Of [Global].Localization.Rounding).O.CurrencyDigits(Currencies.EUR))
        Finally
            ConfigurationRepository.ResetToDefault(False)
            ConfigurationRepository.Loaded = WasLoaded
        End Try
    End Sub

End Class
