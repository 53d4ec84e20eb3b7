' Round-trips sitemap, group and export configurations through their XML property, and checks how
' eshop entries with a missing or unreadable version are read.
Imports Ixleza.ERP.Ecommerce
Imports Ixleza.ERP.Ecommerce.XMLFeed

Public Class ConfigurationXmlTests

    <Fact>
    Public Sub SettingsComeBackFromTheirXml()
        Dim Sitemap As New Sitemap.Configuration With {.ID = 4, .EshopURL = "shop.example", .EshopVersion = Version.Version9,
                                                       .AmountOfProductsPerFile = 1000, .FTPPassive = True, .DateOfPosts = New Date(2024, 5, 6)}
        ' Assigning XML to a new object fills it; writing it out again must give exactly the same
        ' text.
        Dim SitemapCopy As New Sitemap.Configuration With {.XML = Sitemap.XML}
        Assert.Equal(Sitemap.XML, SitemapCopy.XML)
        Assert.Equal(Version.Version9, SitemapCopy.EshopVersion)

        Dim Groups As New GroupsTypeConfiguration With {.ID = 2, .HeurekaCZ = XmlFeedGroups.Skupina3, .BaseLinkerMagazyn = XmlFeedGroups.Skupina2}
        Dim GroupsCopy As New GroupsTypeConfiguration With {.XML = Groups.XML}
        Assert.Equal(Groups.XML, GroupsCopy.XML)
        Assert.Equal(XmlFeedGroups.Skupina3, GroupsCopy.HeurekaCZ)

        Dim Export As New ExportTypeConfiguration With {.ID = 3, .ExportType = XmlFeedType.BaseLinker, .URLLanguage = Ixleza.ElvaLia.Culture.Languages.pl}
        Dim ExportCopy As New ExportTypeConfiguration With {.XML = Export.XML}
        Assert.Equal(Export.XML, ExportCopy.XML)
        ' ToString gives the ID, the export type and a pair of parentheses that are empty for this
        ' configuration.
        Assert.Equal("3: BaseLinker ()", ExportCopy.ToString)
    End Sub

    <Fact>
    Public Sub EshopWithoutAReadableVersionKeepsTheDefault()
        Dim WasLoaded As Boolean = Ixleza.ERP.Config.ConfigurationRepository.Loaded
        Ixleza.ERP.Config.ConfigurationRepository.Loaded = True
        Try
            ' Three entries: a readable version, no version at all, and a version that does not
            ' parse.
            Ixleza.ERP.Config.Configuration(Of Ixleza.ERP.Config.[Global].Ecommerce.XMLFeed).O.Eshop = "<Eshops><EshopConfiguration ID=""1"" EshopVersion=""Version9"" /><EshopConfiguration ID=""2"" /><EshopConfiguration ID=""3"" EshopVersion=""x"" /></Eshops>"
            Dim Shops = EshopConfigurations.List
            ' Both the missing and the unreadable version come back as _NA, with the entries in
            ' the order given.
            Assert.Equal("Version9 _NA _NA", String.Join(" ", Shops.Values.Select(Function(s) s.EshopVersion)))
        Finally
            Ixleza.ERP.Config.ConfigurationRepository.ResetToDefault(False)
            Ixleza.ERP.Config.ConfigurationRepository.Loaded = WasLoaded
        End Try
    End Sub

End Class
