Imports Ixleza.ElvaLia.Logistics
Imports Ixleza.ElvaLia.Partners
Imports Ixleza.ERP.Logistics

Public Class OptimalizationModelTests

    ''' <summary>
    ''' Builds a route group item with -1 IDs, one priority, a maximum duration and the flag for
    ''' finishing earlier items first.
    ''' </summary>
    Private Shared Function Item(IDSelectedType As Integer, Priority As Priorita, MaxDuration As Integer, FinishPreviousItems As Boolean) As OptimalizationModelItem
        Return New OptimalizationModelItem(-1, -1, PlanPointType.RouteGroup, IDSelectedType, "", New List(Of Priorita) From {Priority}, MaxDuration, FinishPreviousItems)
    End Function

    <Fact>
    Public Sub ItemsGetTimeWindowsAndPriorityColours()
        Dim Model As New OptimalizationModel(-1)
        Model.AddItem(Item(1, Priorita.PrioritaA, 60, False))
        ' With no start or finish item set, the total duration stays 0 even though a 60-minute
        ' item was added.
        Assert.Equal(0, Model.TotalDurationByItems)

        Model.StartItem = Item(10, Priorita.Priorityless, 0, False)
        Model.FinishItem = Item(11, Priorita.Priorityless, 0, False)
        Model.AddItem(Item(2, Priorita.PrioritaB, 30, False))
        Model.AddItem(Item(3, Priorita.PrioritaC, 45, True))
        ' Once start and finish exist, the three items of 60, 30 and 45 are expected to total 105,
        ' not 135.
        Assert.Equal(105, Model.TotalDurationByItems)
        Assert.Equal(60, Model.Items(2).TimeWindow.from)
        ' The item at index 2 opens at 60, and the finish item's window closes at the 105 total.
        Assert.Equal(105, Model.FinishItem.TimeWindow.to)
        ' A model holding delivery and visit document types is a standard route.
        Assert.Equal(RouteType.StandardRoute, New OptimalizationModel(-1) With {.DocTypes = New List(Of PlanDocType) From {PlanDocType.Delivery, PlanDocType.Visits}}.RouteType)

        ' Priority colours come from the NSABADARK palette, B taking index 1; items without
        ' priority are white.
        Assert.Equal(Colors.ColorPalette.GetColor(ColorPalettes.NSABADARK, 1), Model.ColorsForPriorities(Priorita.PrioritaB))
        Assert.Equal(Drawing.Color.White, Model.ColorsForPriorities(Priorita.Priorityless))
    End Sub

    <Fact>
    Public Sub PolylinesAndCoordinatesAreDecoded()
        ' Decodes one encoded polyline string into three points with latitude and longitude
        ' values.
        Dim Points = Utils.DecodePolyline({"_p~iF~ps|U_ulLnnqC_mqNvxq`@"})
        Assert.Equal({38.5, 40.7, 43.252}, Points.Select(Function(p) p.Lat.Value))
        Assert.Equal({-120.2, -120.95, -126.453}, Points.Select(Function(p) p.Lng.Value))
        ' A comma decimal separator is accepted, so "50,08" gives 50.08.
        Assert.Equal(50.08, Utils.GetDoubleCoordinate("50,08"))
        Assert.Null(Utils.GetDoubleCoordinate(DBNull.Value))
        ' DBNull, text with both separators and "NaN" all give Nothing rather than a number.
        Assert.Null(Utils.GetDoubleCoordinate("1.234,5"))
        Assert.Null(Utils.GetDoubleCoordinate("NaN"))
    End Sub

End Class
