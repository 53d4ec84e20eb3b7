Imports Ixleza.ERP.Prices

Public Class MarginCalculatorTests

    <Fact>
    Public Sub MarkupDividesByPurchaseAndMarginBySellPrice()
        ' Purchase 80, sell 100: markup is (100 − 80) / 80 = 25 %, and profit margin is (100 − 80)
        ' / 100 = 20 %.
        Dim Calculator As New Margin.MarginCalculator(80, 100)
        Assert.Equal(25, Calculator.ValueInPercent, 6)
        Assert.Equal(20, Calculator.ValueInPercent(MarginCalculatorModes.ProfitMargin), 6)
        ' A zero divisor gives 0 in either mode instead of a division error.
        Assert.Equal(0, New Margin.MarginCalculator(0, 100).ValueInPercent, 6)
        Assert.Equal(0, New Margin.MarginCalculator(80, 0).ValueInPercent(MarginCalculatorModes.ProfitMargin), 6)
    End Sub

    <Fact>
    Public Sub SQLMarkupGuardsTheDivisorAndChoosesZeroOrNull()
        ' NC and PC are SQL column names; each operand is wrapped in isnull(…, 0) and rounded to
        ' two places.
        Dim Calculator As New Margin.MarginCalculatorSQL("NC", "PC")
        ' The divisor is tested against 0.00; the False argument makes that case 0.00.
        Assert.Equal(" CASE WHEN round(isnull(NC,0.0000),2) != 0.00 THEN (((round(isnull(PC,0.0000),2) - round(isnull(NC,0.0000),2)) / round(isnull(NC,0.0000),2)) * 100) ELSE 0.00 END ", Calculator(False))
        ' True makes the zero-divisor case NULL; profit margin divides by PC instead of NC.
        Assert.EndsWith("ELSE NULL END ", Calculator(MarginCalculatorModes.ProfitMargin, True))
        Assert.Contains("/ round(isnull(PC,0.0000),2)", Calculator(MarginCalculatorModes.ProfitMargin, True))
    End Sub

End Class
