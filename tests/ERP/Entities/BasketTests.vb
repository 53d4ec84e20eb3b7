' Checks basket totals and CSV export, the discount figures a Price derives, and the tracking
' scripts built for adding a line to the cart and removing it.
Imports Ixleza.ERP.Entities

Public Class BasketTests

    <Fact>
    Public Sub TotalsAddSurchargesAndCsvListsTheLines()
        Dim price As New Price(100, 121, 10, 12.1, "CZK") With {.AncestorTotalPurchase = 150, .AncestorTotalPurchaseWithVAT = 181.5}
        Dim basket As New BasketContent()
        basket.Items.Add(New BasketContentItem(1, 7, "ABC-1", "Filter", "Bosch", 2) With {.Price = price, .Type = CatalogItem.Types.Product})
        basket.Items.Add(New BasketContentItem(2, 8, "FIT", "Fitting", "Shop", 1, "PROMO") With {.Price = New Price(50, 60.5, "CZK"), .Type = CatalogItem.Types.Service})

        ' Line one adds its 10 surcharge to 100, giving 110, and the service line adds 50, so 160;
        ' with VAT 121 + 12.1 + 60.5 = 193.6; leaving out the promo-coded line gives 110.
        Assert.Equal(160, basket.TotalPurchasePrice, 6)
        Assert.Equal(193.6, basket.TotalPurchasePriceWithVAT, 6)
        Assert.Equal(110, basket.TotalPurchasePriceWithoutPromo, 6)
        Assert.Equal(160, basket.TotalAncestorPurchasePrice, 6)
        Assert.Equal(50, basket.TotalServicePurchasePrice, 6)
        ' Read by key 2, the first constructor argument of the promo-coded line.
        Assert.Equal("PROMO", basket.UsedPromoCodes(2))
        ' This format writes the code, the fifth constructor argument and the amount for each
        ' line; the enum value just below BasketCSVCodeAmount gives an empty string.
        Assert.Equal("ABC-1;Bosch;2" & Environment.NewLine & "FIT;Shop;1" & Environment.NewLine, basket.GetCSVString(Download.DownloadTypes.BasketCSVCodeManuAmount))
        Assert.Equal("", basket.GetCSVString(Download.DownloadTypes.BasketCSVCodeAmount - 1))
    End Sub

    <Fact>
    Public Sub DiscountPercentComesFromRetailAndPurchase()
        Dim price As New Price(200, 242, 150, 181.5, 200, 242, 150, 181.5, 1, "CZK", 1, "CZK", 21, False)
        ' With 200 and 150 as the first and third values, (200 − 150) / 200 gives 25 % and
        ' TotalDiscount is −50; when the first value is 0 the percentage is 0.
        Assert.Equal(25, price.TotalDiscountInPercent)
        Assert.Equal(-50, price.TotalDiscount)
        Assert.Equal(0, New Price(0, 0, 150, 181.5, 0, 0, 150, 181.5, 1, "CZK", 1, "CZK", 21, False).TotalDiscountInPercent)
    End Sub

    <Fact>
    Public Sub AddToCartCodeCarriesTheLineAndItsPrice()
        Dim item As New BasketContentItem(1, 7, "ABC-1", "Filter", "Bosch", 2)
        item.Price = New Price(10, 12.1, 10, 12.1, 10.5, 12.1, 10.5, 12.7, 1, "CZK", 1, "CZK", 21, False)
        item.SetGTMAddToCartCode(5, "cs", "CZK", False, False)
        Dim code = item.ConversionCodes.AddToCart
        ' The script pushes an ee-addToCart event; eventValue 10.5 is the fifth price value, and
        ' product name and ID come from the line.
        Assert.StartsWith("window.dataLayer.push({'event' : 'ee-addToCart',", code)
        Assert.Contains("'eventValue' : 10.5,", code)
        Assert.Contains("'productName' : 'Filter','productID' : '7',", code)
        Assert.Contains("'userID' : 5,'language' : 'cs'", code)
        item.SetGTMRemoveFromCartCode(5, "cs", "CZK", False, False)
        Assert.Contains("'event' : 'ee-removeFromCart'", item.ConversionCodes.RemoveFromCart)
        ' The line's quantity of 2 goes into the remove script as a quoted string.
        Assert.Contains("'productQuantity' : '2'", item.ConversionCodes.RemoveFromCart)
    End Sub

End Class
