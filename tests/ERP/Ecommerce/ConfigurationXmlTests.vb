Imports Ixleza.ERP.Ecommerce
Imports Ixleza.ERP.Ecommerce.XMLFeed

Public Class ConfigurationXmlTests

    <Fact>
    Public Sub SettingsComeBackFromTheirXml()
        Dim Sitemap As New Sitemap.Configuration With {.ID = 4, .EshopURL = "shop.example", .EshopVersion = Version.Version9,
                                                       .AmountOfProductsPerFile = 1000, .FTPPassive = True, .DateOfPosts = New Date(2024, 5, 6)}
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
        Assert.Equal("3: BaseLinker ()", ExportCopy.ToString)
    End Sub

End Class
