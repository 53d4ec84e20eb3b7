Imports Ixleza.ERP.Prices.Product

Public Class RCPriceRuleTests

    <Fact>
    Public Sub RulesSurviveTheXMLRoundTrip()
        ' The rule starts from empty XML; XMLRules then holds the items added below.
        Dim Rule As New RCPriceRule("Rule", RCPriceRuleModes.Average, 5, "")
        Dim Item As New RCPriceRuleItem(-10, RCPriceCondtionValueSource.Stock, 2, 3)
        Item.DisallowSuppliers.AddRange({7, 9})
        Rule.Rules.Add(Item)
        Rule.Rules.Add(New RCPriceRuleItem(-25, RCPriceCondtionValueSource.PriceList, 1, 0))

        ' A second rule built from that XML text must restore every item: id, price source, index,
        ' charge and excluded suppliers.
        Dim Loaded As New RCPriceRule("Rule", RCPriceRuleModes.Average, 5, Rule.XMLRules)
        Assert.Equal(2, Loaded.Rules.Count)
        Assert.Equal(-10, Loaded.Rules(0).RuleID)
        Assert.Equal(RCPriceCondtionValueSource.Stock, Loaded.Rules(0).PriceType)
        Assert.Equal(2, Loaded.Rules(0).RuleIndex)
        Assert.Equal(3, Loaded.Rules(0).PriceCharge)
        Assert.Equal({7, 9}, Loaded.Rules(0).DisallowSuppliers)
        Assert.Equal(-25, Loaded.Rules(1).RuleID)
        ' An item with no excluded suppliers comes back with an empty list, not Nothing.
        Assert.Empty(Loaded.Rules(1).DisallowSuppliers)
    End Sub

End Class
