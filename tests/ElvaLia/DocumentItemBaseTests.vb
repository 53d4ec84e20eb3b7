Imports Ixleza.ElvaLia.Documents
Imports CoreOld = Ixleza.ElvaLia.Prices.CoreOld

Public Class DocumentItemBaseTests

    ' The ERP's document lines derive from DocumentItemBase the same way.
    Private Class Line : Inherits DocumentItemBase
        ''' <summary>
        ''' Both overrides are empty, so the line starts with no defaults beyond those of the base
        ''' class.
        ''' </summary>
        Public Overrides Sub LoadDefaults()
        End Sub
        Public Overrides Sub LoadDefaults(Data As DocumentItemBaseData)
        End Sub
    End Class

    <Fact>
    Public Sub PriceDiscountVatAndCurrencyOfALine()
        Dim Item As New Line With {.VATRate = 21, .Quantity = 3, .ExRate = 25, .DiscountPercent = 25}
        ' Worked through: retail 200 less 25% is 150 a unit, and times 3 that is 450 with 150 of
        ' discount. 21% VAT on 450 is 94.5, giving 544.5. At rate 25 the foreign unit price is
        ' 150/25 = 6, and the foreign total with VAT is 544.5/25 = 21.78.
        Item.UnitPriceRetail = 200

        Assert.Equal(150.0, Item.UnitPriceCustomer)
        Assert.Equal(450.0, Item.TotalPriceCustomer)
        Assert.Equal(150.0, Item.TotalDiscountValue)
        Assert.Equal(544.5, Item.TotalPriceCustomerIncVAT)
        Assert.Equal(94.5, CDbl(Item.VATTotalPriceCustomer), 6)
        Assert.Equal(6.0, Item.UnitPriceCustomerForeign)
        Assert.Equal(21.78, Item.TotalPriceCustomerIncVATForeign, 6)

        ' For a base of 100 at rate 21, the helper is expected to give 21 of VAT and 121 in total.
        Dim VAT = CoreOld.NUMERIC_DPH_Vypocet(100, 21)
        Assert.Equal(21.0, VAT.DPHCastka)
        Assert.Equal(121.0, VAT.Celkem)
    End Sub

    <Fact>
    Public Sub RetailAndVatBehaviorsDecideWhatIsKept()
        Dim Item As New Line With {.Quantity = 1, .UnitPriceRetail = 200, .DiscountPercent = 25}
        ' With HoldCustomerPrice, raising retail from 200 to 300 keeps the customer price at 150
        ' and recomputes the discount as 1 - 150/300 = 50%.
        Item.RetailPriceBehavior = DocumentItemBase.RetailPriceBehaviors.HoldCustomerPrice
        Item.UnitPriceRetail = 300
        Assert.Equal(150.0, Item.UnitPriceCustomer)
        Assert.Equal(50.0, Item.DiscountPercent)

        ' A price of 60 with VAT at 20% gives 60/1.2 = 50 without VAT, and 100 for a quantity of
        ' 2.
        Item = New Line With {.Quantity = 2, .VATRate = 20, .UnitPriceRetailIncVAT = 60}
        Assert.Equal(50.0, Item.UnitPriceRetail)
        Assert.Equal(100.0, Item.TotalPriceRetail)
        ' HoldPricesIncVAT keeps 60 with VAT when the rate drops to 0, so the price without VAT
        ' rises to 60.
        Item.VatRateBehavior = DocumentItemBase.VatRateBehaviors.HoldPricesIncVAT
        Item.VATRate = 0
        Assert.Equal(60.0, Item.UnitPriceRetail)
        ' HoldPricesExclVAT keeps 60 without VAT, so at 10% the price with VAT becomes 66.
        Item.VatRateBehavior = DocumentItemBase.VatRateBehaviors.HoldPricesExclVAT
        Item.VATRate = 10
        Assert.Equal(66.0, Item.UnitPriceRetailIncVAT)
    End Sub

    <Fact>
    Public Sub ExRateBehaviorsAndPercentInTheLastEditedCurrency()
        Dim Item As New Line With {.Quantity = 1, .UnitPriceRetail = 250}
        ' HoldBaseCurrency keeps 250 and derives the foreign price, 250/25 = 10.
        ' HoldForeignCurrency keeps 10 and derives the base price, 10 × 20 = 200.
        Item.ExRateBehavior = DocumentItemBase.ExRateBehaviors.HoldBaseCurrency
        Item.ExRate = 25
        Assert.Equal(10.0, Item.UnitPriceRetailForeign)
        Item.ExRateBehavior = DocumentItemBase.ExRateBehaviors.HoldForeignCurrency
        Item.ExRate = 20
        Assert.Equal(200.0, Item.UnitPriceRetail)

        ' The foreign price was edited last, so the 10% discount is applied in that currency: 12 ×
        ' 0.9 = 10.8, then 10.8 × 20 = 216 in base, with retail at 12 × 20 = 240.
        Item.UnitPriceRetailForeign = 12
        Item.DiscountPercent = 10
        Assert.Equal(10.8, Item.UnitPriceCustomerForeign)
        Assert.Equal(216.0, Item.UnitPriceCustomer, 6)
        Assert.Equal(240.0, Item.UnitPriceRetail)
    End Sub

    <Fact>
    Public Sub ForeignValuesKeepForeignDigits()
        Dim Item As New Line With {.VATRate = 21, .Quantity = 1}
        ' Foreign prices keep three decimals: 1.234 × 1.21 = 1.49314 gives 1.493; less 10%, 1.1106
        ' gives 1.111; and 2/1.21 = 1.65289 gives 1.653.
        Item.UnitPriceRetailForeign = 1.234
        Assert.Equal(1.493, Item.UnitPriceRetailIncVATForeign)
        Item.DiscountPercent = 10
        Assert.Equal(1.111, Item.UnitPriceCustomerForeign)
        Item.UnitPriceRetailIncVATForeign = 2
        Assert.Equal(1.653, Item.UnitPriceRetailForeign)
    End Sub

    <Fact>
    Public Sub NegativeQuantityAndSuspendedCalculation()
        ' Base prices are rounded to two decimals, so 10.456 becomes 10.46. With quantity -2 the
        ' total is the positive 20.92, while QuantityNegative carries the sign.
        Dim Item As New Line With {.Quantity = -2, .UnitPriceRetail = 10.456}
        Assert.True(Item.QuantityNegative)
        Assert.Equal(10.46, Item.UnitPriceRetail)
        Assert.Equal(20.92, Item.TotalPriceRetail, 6)

        ' While SuspendCalculation is set, a new price is neither rounded nor carried into the
        ' total.
        Item.SuspendCalculation = True
        Item.UnitPriceRetail = 3.333
        Assert.Equal(3.333, Item.UnitPriceRetail)
        Assert.Equal(20.92, Item.TotalPriceRetail, 6)
    End Sub

End Class
