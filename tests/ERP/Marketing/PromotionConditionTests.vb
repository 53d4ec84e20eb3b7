Imports Condition = Ixleza.ERP.Marketing.Promotions.ItemConditioned.Condition

Public Class PromotionConditionTests

    Private Shared Function GroupCondition(IDGroup As Integer, IDSubgroup As Integer, IDSortiment As Integer) As Condition
        Return New Condition(Nothing, 1, Condition.ConditionOptions.RequiredQuantity, 2, "ks", 0, IDGroup, IDSubgroup, IDSortiment, "", "", "")
    End Function

    <Fact>
    Public Sub GroupMatchesAtTheDepthTheConditionDefines()
        Dim GroupAndSubgroup = GroupCondition(4, 9, -1)
        Assert.True(GroupAndSubgroup.GroupMatches(4, 9, 17))
        Assert.False(GroupAndSubgroup.GroupMatches(4, 8, 17))
        Assert.True(GroupCondition(4, -1, -1).GroupMatches(4, 8, 17))
        Assert.False(GroupCondition(4, 9, 3).GroupMatches(4, 9, 17))
        Assert.True(GroupCondition(-1, -1, -1).GroupMatches(1, 2, 3))
        Assert.False(GroupCondition(-1, 9, -1).GroupMatches(4, 9, 17))
    End Sub

End Class
