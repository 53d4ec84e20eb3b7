Imports Ixleza.ERP.Prices.Product

Public Class TemporaryCatalogObjectsTests

    <Fact>
    Public Sub SurchargeForeignPricesFollowTheRateDirection()
        ' Price 100, with VAT 121, rate 25: by default the foreign price multiplies, giving 100 ×
        ' 25 = 2500 and 121 × 25 = 3025.
        Dim Surcharge As New TemporaryPriplatekPolozka(1, "Doprava", "DOP", 100, 121, 21, 25, 1)
        Assert.Equal(2500, Surcharge.CenaCizi, 6)
        Assert.Equal(3025, Surcharge.CenaCiziDph, 6)
        ' RateDivide flips the direction: 100 / 25 = 4 and 121 / 25 = 4.84.
        Surcharge.RateDivide = True
        Assert.Equal(4, Surcharge.CenaCizi, 6)
        Assert.Equal(4.84, Surcharge.CenaCiziDph, 6)
    End Sub

End Class
