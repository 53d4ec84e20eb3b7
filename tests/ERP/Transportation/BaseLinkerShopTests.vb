Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Ecommerce.XMLFeed
Imports Ixleza.ERP.Transportation.LabelServices

Public Class BaseLinkerShopTests

    ''' <summary>
    ''' Pairs alternate name and value, so an even count is needed; the reply is the controller's
    ''' JSON text.
    ''' </summary>
    Private Shared Function Reply(ParamArray Pairs As String()) As String
        Dim Request As New Dictionary(Of String, String)
        For i As Integer = 0 To Pairs.Length - 1 Step 2
            Request.Add(Pairs(i), Pairs(i + 1))
        Next
        Return New BaseLinker.WebController("", Request).ProcessRequest()
    End Function

    <Fact>
    Public Sub ShopEndpointChecksThePasswordAndNamesProducts()
        ' The settings live in memory only: loaded, empty but for the marketplace password.
        Dim WasLoaded As Boolean = ConfigurationRepository.Loaded
        ' Marking the repository loaded keeps the settings in memory; Finally resets them and
        ' restores the flag.
        ConfigurationRepository.Loaded = True
        Try
            Configuration(Of [Global].BaseLinker).O.BaselinkerMarketplacePass = "pw"
            ' The password comparison is case sensitive: "PW" is refused with the full error JSON.
            Assert.Equal("{""error"":""true"",""error_code"":""no_password"",""error_text"":""Password incorrect or empty!!""}", Reply("bl_pass", "PW", "action", "FileVersion"))
            ' A missing password gives the same error.
            Assert.Contains("""error_code"":""no_password""", Reply("action", "FileVersion"))
            ' A correct password with no action, or with OrdersGet, gives unsupported_action.
            Assert.Contains("""error_code"":""unsupported_action""", Reply("bl_pass", "pw"))
            Assert.Contains("""error_code"":""unsupported_action""", Reply("bl_pass", "pw", "action", "OrdersGet"))
            Assert.Equal("{""platform"":""Ixleza.Eshop"",""version"":""9"",""standard"":4}", Reply("bl_pass", "pw", "action", "FileVersion"))
            ' Lists the supported method names, each with an empty value.
            Assert.Equal("{""SupportedMethods"":"""",""FileVersion"":"""",""ProductsList"":"""",""ProductsCategories"":""""}", Reply("bl_pass", "pw", "action", "SupportedMethods"))

            Dim Controller As New BaseLinker.WebController("", New Dictionary(Of String, String))
            Dim Shop As New EshopConfiguration
            ' Name, description and brand are joined with spaces.
            Assert.Equal("Filtr oleje BOSCH", Controller.GetNameSpecific("Filtr", "oleje", "BOSCH", False, "F1", "0451", Shop, New ExportTypeConfiguration))
            ' A brand already in the name is not appended again, while the description still is.
            Assert.Equal("Filtr MANN oleje", Controller.GetNameSpecific("Filtr MANN", "oleje", "MANN", False, "F1", "0451", Shop, New ExportTypeConfiguration))
            ' UseTecDocCodeInName appends the last code "0451" after the name; an empty
            ' description adds nothing.
            Assert.Equal("Filtr BOSCH 0451", Controller.GetNameSpecific("Filtr BOSCH", "", "BOSCH", False, "F1", "0451", Shop, New ExportTypeConfiguration With {.UseTecDocCodeInName = True}))
            ' Sets a name template for web branch 2 in the hidden language, the one used as a
            ' fallback.
            Configuration(Of [Global].Internet.EshopV9).O(2).ExternalTools.BaseLinker.ProductName = New SortedList(Of Languages, String) From {{Languages.hidden, "%%brand%% %%title%% %%code%%"}}
            ' With the template setting, brand, title and the code "F1" fill the placeholders for
            ' branch 2.
            Assert.Equal("BOSCH Filtr F1", Controller.GetNameSpecific("Filtr", "oleje", "BOSCH", False, "F1", "0451", New EshopConfiguration With {.WebBranch = 2}, New ExportTypeConfiguration With {.NameOfProduct = XmlFeedNameSetting.Template}))
            Dim Texts As New SortedList(Of Languages, String) From {{Languages.pl, " "}, {Languages.hidden, "Opis"}, {Languages.de, "Beschreibung"}}
            Assert.Equal("Beschreibung", Controller.GetLocalizedTranslate(Texts, Languages.de))
            ' The Polish text is only a space, so the hidden-language "Opis" is used instead.
            Assert.Equal("Opis", Controller.GetLocalizedTranslate(Texts, Languages.pl))
            ' A missing list gives an empty string.
            Assert.Equal("", Controller.GetLocalizedTranslate(Nothing, Languages.pl))
        Finally
            ' Discards the in-memory changes so that later tests start from default settings.
            ConfigurationRepository.ResetToDefault(False)
            ConfigurationRepository.Loaded = WasLoaded
        End Try
    End Sub

End Class
