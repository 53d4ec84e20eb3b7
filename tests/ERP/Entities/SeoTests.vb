Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Entities
Imports Ixleza.ERP.Entities.Seo

''' <summary>
''' Checks SEO title templates, meta robots tags, structured breadcrumb data and the conversion
''' snippets and requests for the Zboží and Seznam services.
''' </summary>
Public Class SeoTests

    <Fact>
    Public Sub BasicDefaultsGiveTheTitleOfEveryLanguage()
        Dim seo = New ModulBasic().GetBasic()
        ' Separators are looked up per language from the default tags, while the shop name is set
        ' directly.
        Dim tags As New CurrentLanguageTags With {
            .Eshop = "Parts Shop",
            .Sep = seo.GetLocalizedTranslate(seo.Tags.Sep, Languages.cs),
            .Sep2 = seo.GetLocalizedTranslate(seo.Tags.Sep2, Languages.de)}
        Dim template = seo.GetLocalizedTranslate(seo.Page.Home.Title, Languages.cs)

        ' The empty middle value adds neither text nor an extra separator, so the title reads
        ' "Brakes - Front axle | Parts Shop".
        Assert.Equal("Brakes - Front axle | Parts Shop", seo.BuildTitle(seo.TagDecode(template, tags, "Brakes", "", "Front axle")))
        ' GetLocalizedTranslate returns the raw template for Polish, placeholders and all, without
        ' decoding them.
        Assert.Equal("%%title%% %%sep%% %%premium%% %%sep2%% %%eshop%%", seo.GetLocalizedTranslate(New ModulPremium().GetPremium().Page.Home.Title, Languages.pl))
        ' With 80 characters before the %%prefix%% marker, BuildTitle is expected to keep only the
        ' text after it.
        Assert.Equal("Short", seo.BuildTitle(New String("x"c, 80) & "%%prefix%%Short"))
    End Sub

    <Fact>
    Public Sub MetaRobotsOpenOnlyPremiumDefaultLanguagePages()
        Dim seo As New Modul()
        ' With the third flag False and page language equal to the default, the tag allows
        ' following links.
        Assert.Equal("<meta name=""robots"" content=""noindex, follow"" />", seo.GetMetaRobots(True, True, False, Languages.cs, Languages.cs))
        ' A German page against a Czech default, or a False first flag in the next assertion,
        ' gives nofollow.
        Assert.Equal("<meta name=""robots"" content=""noindex, nofollow"" />", seo.GetMetaRobots(True, True, True, Languages.de, Languages.cs))
        Assert.Equal("<meta name=""robots"" content=""noindex, nofollow"" />", seo.GetMetaRobots(False, True, True, Languages.cs, Languages.cs))
    End Sub

    <Fact>
    Public Sub SchemaAndTrackingSnippetsCarryThePageData()
        Dim seo As New Modul()
        Dim crumbs As New Breadcrumbs()
        crumbs.Items.Add(New BreadcrumbItem With {.URL = "/brakes", .Text = "Brakes"})
        crumbs.Items.Add(New BreadcrumbItem With {.URL = "/brakes/discs", .Text = "Discs"})
        ' The Uri is the current page's address; relative crumb URLs are resolved against its
        ' scheme and host.
        Dim script = seo.GetSchemaBreadcrumbList(crumbs, New Uri("https://shop.example/brakes/discs?p=2"))

        Assert.StartsWith("<script type=""application/ld+json"">{""@context"": ""http://schema.org"",""@type"": ""BreadcrumbList"",", script)
        Assert.Contains("""position"": 1,""item"": {""@id"": ""https://shop.example/brakes"",""name"": ""Brakes""}},", script)
        ' The last crumb takes the full current address, query string included, instead of its own
        ' "/brakes/discs".
        Assert.Contains("""position"": 2,""item"": {""@id"": ""https://shop.example/brakes/discs?p=2"",""name"": ""Discs""}}]}</script>", script)
        ' The value 99.2 is expected to appear as 100 in the script.
        Assert.Contains("var seznam_value = 100;", seo.GetSeznamConversionCode("77", 99.2))
        Assert.Contains("""orderId"": ""OBJ1""", seo.GetZboziConversionCode("55", "OBJ1"))
    End Sub

    <Fact>
    Public Sub ZboziConversionsArePostedToTheConfiguredAddressOneAfterAnother()
        ' The address is shared state, so it is saved here and restored in Finally, even if a
        ' request throws.
        Dim address = Modul.ZboziAddress
        ' LocalHttp answers every request with an empty body and records each request line and
        ' body in arrival order.
        Using server As New LocalHttp(Function(body) "")
            Dim line As New BasketContentItem(1, 7, "ABC-1", "Filter", "Bosch", 2) With {.ProductID = 70}
            line.Price = New Price(10, 12.1, 100, 121, 10, 12.1, 100, 121, 1, "CZK", 1, "CZK", 21, False)
            Try
                ' The trailing slash is trimmed so that the path appended to the address does not
                ' produce a double slash.
                Modul.ZboziAddress = server.Url.TrimEnd("/"c)
                ' Requests are sent one after another, so index 2 of the recorded lists belongs to
                ' OBJ3.
                For Each order In {"OBJ1", "OBJ2", "OBJ3"}
                    Call New Modul().SendZboziConversionRequest("55", "key", order, "a@b.cz", "PPL", 99, "card", 0, New List(Of BasketContentItem) From {line}, 1, "", "")
                Next
            Finally
                Modul.ZboziAddress = address
            End Try

            Assert.Equal(3, server.Bodies.Count)
            Assert.StartsWith("POST /action/55/conversion/backend ", server.RequestLines(2))
            Assert.StartsWith("{", server.Bodies(2))
            Assert.Contains("""orderId"": ""OBJ3"",", server.Bodies(2))
            ' The item id is the line's ProductID 70, not its first constructor value 7.
            Assert.Contains("""itemId"": ""70"",", server.Bodies(0))
            ' The expected unit price is 121, one of the gross figures given to Price, not 12.1.
            Assert.Contains("""unitPrice"": 121,", server.Bodies(0))
        End Using
        ' Confirms the saved value was the service's default address, so the restore returned the
        ' class to its default.
        Assert.Equal("https://www.zbozi.cz", address)
    End Sub

End Class
