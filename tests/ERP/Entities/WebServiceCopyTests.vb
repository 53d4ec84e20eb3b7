Imports Ixleza.ERP.Entities

''' <summary>
''' Round trips catalog data and preferred items through their web service counterparts.
''' </summary>
Public Class WebServiceCopyTests

    <Fact>
    Public Sub CatalogResultTravelsToTheWebServiceShapeAndBack()
        Dim result As New CatalogResult()
        ' The seventh value 2 reappears as MinimumOrder after the round trip; the main stock holds
        ' 3.
        Dim part As New CatalogItem(7, "AB-1", "P1", "Filter", "Bosch", "oil filter", 2, True, False, False, New StockState(New StockDisposition(1, 3), New List(Of StockDisposition)), CatalogItem.CrossSources.None, New CrossSettings)
        part.AdditionalName = "short"
        part.TecDocItem = New CatalogTecDocItem("AB-1", "AB1", 11)
        part.LaximoItem = New CatalogLaximoItem("OE1")
        part.DorvoniaItem = New CatalogDorvoniaItem(1, "OE1", "Bosch")
        part.Price = New Price(100, 121, "CZK")
        part.Price.Surcharges.Add(New Surcharge(5, 6.05))
        result.Items.Add(part)
        result.Manufacturers.Add(New ProductsManufacturers(11, "Bosch", 1))

        ' Copies the catalog result into the web service shape: names, manufacturer, main stock
        ' amount and price surcharges.
        Dim sent As New WS.CatalogResult(result)
        Dim wsItem = sent.Items.Single()
        Assert.Equal({"Filter", "short", "Bosch"}, {wsItem.Name, wsItem.AdditionalName, wsItem.Manufacturer})
        Assert.Equal(3, wsItem.Stocks.MainStock.Amount)
        Assert.Single(wsItem.Price.Surcharges)
        Assert.Equal("Bosch", sent.Manufacturers.Single().Name)

        ' Copies back; the product name now sits on SystemItem, and manufacturer product counts
        ' survive.
        Dim back As New CatalogResult(sent)
        Assert.Equal({"Filter", "Bosch"}, {back.Items.Single().SystemItem.Name, back.Items.Single().Manufacturer})
        Assert.Equal(2, back.Items.Single().MinimumOrder)
        Assert.Equal(1, back.Manufacturers.Single().ProductsCount)
    End Sub

    <Fact>
    Public Sub PrefferedItemsAreCopiedBothWays()
        Dim items As New PrefferedItems()
        items.Items.Add(New PrefferedItem(5, True))
        ' Copies to the web service shape and back in one step, keeping ItemID and the favourite
        ' flag.
        Dim back As New PrefferedItems(New WS.PrefferedItems(items))
        Assert.Equal(5, back.Items.Single().ItemID)
        Assert.True(back.Items.Single().IsFavorite)
    End Sub

End Class
