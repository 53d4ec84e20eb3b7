Imports Ixleza.ElvaLia.Logistics
Imports Ixleza.ElvaLia.Partners

Public Class RoutePointTests

    Private Shared Function NewTarget(ID As Integer, Type As PlanPointType, Priority As Priorita) As Target
        ' Every test target gets the same address and RouteType.Vykladka; only the ID, type and
        ' priority vary.
        Return New Target(ID, Type, "T" & ID, Priority, "Ulice", "Praha", "CZ", Type, RouteType.Vykladka)
    End Function

    <Fact>
    Public Sub AddTargetOrdersByStartPointAndPriority()
        Dim Route As New Point
        Dim B = NewTarget(1, PlanPointType.RouteGroup, Priorita._PrioritaB)
        Dim A = NewTarget(2, PlanPointType.RouteGroup, Priorita._PrioritaA)
        Dim C = NewTarget(3, PlanPointType.RouteGroup, Priorita._PrioritaC)
        Dim Start = NewTarget(4, PlanPointType.StartPoint, Priorita._None)
        ' ID 2 is added a second time and the start point is added last. The count of 4 shows that
        ' the duplicate was not added.
        For Each T In {B, A, C, NewTarget(2, PlanPointType.RouteGroup, Priorita._PrioritaA), Start}
            Route.AddTarget(T)
        Next
        Assert.Equal(4, Route.PointTargets.Count)
        ' Sorted by SortID, the start point comes first even though it was added last, followed by
        ' priorities A, B and C.
        Assert.Equal({4, 2, 1, 3}, Route.PointTargets.OrderBy(Function(T) T.SortID).Select(Function(T) T.ID))
        ' The SortIDs form the unbroken sequence 1 to 4.
        Assert.Equal({1, 2, 3, 4}, Route.PointTargets.Select(Function(T) T.SortID).OrderBy(Function(S) S))
    End Sub

    <Fact>
    Public Sub OnlyAFirstStartPointGoesBeforeAUserPoint()
        Dim Route As New Point
        Route.AddTarget(NewTarget(1, PlanPointType.UserPoint, Priorita._None))
        Route.AddTarget(NewTarget(2, PlanPointType.StartPoint, Priorita._None))
        Route.AddTarget(NewTarget(3, PlanPointType.StartPoint, Priorita._None))
        Route.AddTarget(NewTarget(4, PlanPointType.RouteGroup, Priorita._PrioritaA))
        ' Read in insertion order: the user point gets 2 because the first start point takes 1
        ' ahead of it, while the second start point gets 3 and the group target gets 4.
        Assert.Equal({2, 1, 3, 4}, Route.PointTargets.Select(Function(T) T.SortID))
    End Sub

End Class
