Imports Ixleza.ERP.Marketing.Promotions
Imports Condition = Ixleza.ERP.Marketing.Promotions.ItemConditioned.Condition

Public Class PromotionConditionTests

    ''' <summary>
    ''' Builds a required quantity condition of 2 "ks", with -1 meaning no group, subgroup or
    ''' sortiment is set.
    ''' </summary>
    Private Shared Function GroupCondition(IDGroup As Integer, IDSubgroup As Integer, IDSortiment As Integer) As Condition
        Return New Condition(Nothing, 1, Condition.ConditionOptions.RequiredQuantity, 2, "ks", 0, IDGroup, IDSubgroup, IDSortiment, "", "", "")
    End Function

    <Fact>
    Public Sub GroupMatchesAtTheDepthTheConditionDefines()
        Dim GroupAndSubgroup = GroupCondition(4, 9, -1)
        Assert.True(GroupAndSubgroup.GroupMatches(4, 9, 17))
        ' Group 4 and subgroup 9 must both match; subgroup 8 fails even though the group matches.
        Assert.False(GroupAndSubgroup.GroupMatches(4, 8, 17))
        ' With only the group set, any subgroup and sortiment pass.
        Assert.True(GroupCondition(4, -1, -1).GroupMatches(4, 8, 17))
        ' A set sortiment of 3 fails against the product's 17.
        Assert.False(GroupCondition(4, 9, 3).GroupMatches(4, 9, 17))
        Assert.True(GroupCondition(-1, -1, -1).GroupMatches(1, 2, 3))
        ' A subgroup without a group never matches, even when the subgroup itself is equal.
        Assert.False(GroupCondition(-1, 9, -1).GroupMatches(4, 9, 17))
    End Sub

    <Fact>
    Public Sub PromoCodeLimitedToGroupsSkipsLinesOfOtherGroups()
        ' With no database the line's product row is not read, so it stays in group -1.
        Ixleza.ElvaLia.Logs.Logger.ThrowExeptions = False
        ' One evaluation line worth 250; with 10 percent the discount is 250 × 0.10 = 25.
        Dim Params As New PromotionCode.ValidationParams("JARO", -1, -1, Ixleza.ElvaLia.Culture.Currencies.NONE) From {New PromoEvaluationItem(7, 1, 250, 250)}
        Dim Code As New PromotionCode.PromotionCodeInfo(Params) With {.DiscountPercent = 10}
        Assert.Equal(25.0, Code.DiscountValueForeign, 6)
        ' Limiting the code to group 4 excludes the line, which stays in group -1: no discount and
        ' no affected items.
        Code.GroupsLimited = True
        Code.Groups.Add(4)
        Assert.Equal(0.0, Code.DiscountValueForeign)
        Assert.Empty(Code.AffectedItems)
    End Sub

End Class
