Imports Ixleza.ERP.Entities

''' <summary>
''' Covers stock totals per product and stock, limited amount texts and the delivery time windows
''' for branches and customers.
''' </summary>
Public Class StockAndDeliveryTests

    <Fact>
    Public Sub StockTotalsSeparateMainOtherAndDistributiveStocks()
        Dim state As New StockStateByProductIDs()
        Dim main As New StockDispositionByProductIDs(1)
        main.Items.Add(New StockDispositionByProductIDItem(10, 3))
        state.AddMainStock(main)
        Dim other As New StockDispositionByProductIDs(2)
        other.Items.Add(New StockDispositionByProductIDItem(10, 2))
        ' The True flag marks stock 3 as distributive; its item for product 10 carries two extra
        ' values, 4 and 5.
        Dim distributive As New StockDispositionByProductIDs(3, True)
        distributive.Items.Add(New StockDispositionByProductIDItem(10, 7, 4, 5))
        state.AddOtherStocks(New List(Of StockDispositionByProductIDs) From {other, distributive})

        ' The total counts 5 from the distributive item, not its 7: 3 from main + 2 from stock 2 +
        ' 5 = 10.
        Assert.Equal(10, state.GetTotalAmount(New List(Of Integer) From {10}))
        Assert.Equal(5, state.GetTotalAmountWithoutDistributiveStocks(10))
        ' The second argument 4 matches the distributive item's third value and gives its 5; a
        ' non-matching 9 gives 0.
        Assert.Equal(5, state.GetDistributiveStocksTotalAmount(10, 4))
        Assert.Equal(0, state.GetDistributiveStocksTotalAmount(10, 9))
        Assert.Equal(2, state.OnStockAmount(2, 10))
        Assert.False(state.HasOnStock(2, 11))
        ' Adding to product 11 in stock 3 is expected to give 3 under key 4 and to leave product
        ' 10's figure at 5.
        state.AddDistributiveStockAmount(3, 11, 7, 4)
        Assert.Equal(3, state.GetDistributiveStocksTotalAmount(11, 4))
        Assert.Equal(5, state.GetDistributiveStocksTotalAmount(10, 4))
        Dim otherOnly As New StockStateByProductIDs()
        otherOnly.AddOtherStocks(New List(Of StockDispositionByProductIDs) From {other})
        ' AddOtherStocks works without a main stock having been added first.
        Assert.True(otherOnly.HasOnStock(2, 10))

        ' Over the limit the amount becomes "> limit"; 12 under limit 20 is shown as is; limit 0
        ' gives an empty string.
        Assert.Equal("> 10", New StockDisposition(1, 12).GetLimitedAmount(10))
        Assert.Equal("12", New StockDisposition(1, 12).GetLimitedAmount(20))
        Assert.Equal("", New StockDisposition(1, 12).GetLimitedAmount(0))
    End Sub

    <Fact>
    Public Sub StockStateCountsTheMainStockOnce()
        ' Stock 1 is the main stock and appears again in the other list with 4; only stock 2's 3
        ' counts as other stock.
        Dim state As New StockState(New StockDisposition(1, 0), New List(Of StockDisposition) From {New StockDisposition(1, 4), New StockDisposition(2, 3)})
        Assert.Equal(3, state.OtherStocksTotalAmount)
        Assert.True(state.IsOnStock)
        Assert.Equal("3", state.GetOtherStocksLimitedAmount(5))
        ' With main amount 5 and a third value of -5, the state is expected not to be on stock.
        Assert.False(New StockState(New StockDisposition(1, 5), New List(Of StockDisposition), -5).IsOnStock)
    End Sub

    <Fact>
    Public Sub BranchOrderGoesOnTheNextFlaggedDayAfterTheCutOff()
        ' Monday 1 January 2024, 11:00; orders go on Monday and Thursday at 10:00.
        Dim item As New DeliveryTimesToBranchItem(1, 1, 1, 1, 1, 1, 10, 0, 26, 15, True, False, False, True, False, False, False)
        ' Monday 11:00 is past Monday's 10:00 cut-off, so the next flagged day is Thursday 10:00;
        ' the stop adds 26 h 15 min, giving Friday 12:15.
        Dim result = item.GetFirstValidStartStopTime(New Date(2024, 1, 1, 11, 0, 0))
        Assert.Equal(New Date(2024, 1, 4, 10, 0, 0), result.StartTime)
        Assert.Equal(New Date(2024, 1, 5, 12, 15, 0), result.StopTime)
        ' At 9:59 the Monday cut-off has not passed, so the order goes the same day at 10:00.
        Assert.Equal(New Date(2024, 1, 1, 10, 0, 0), item.GetFirstValidStartStopTime(New Date(2024, 1, 1, 9, 59, 0)).StartTime)
    End Sub

    <Fact>
    Public Sub CustomerDeliveryWithoutDaysSkipsTheWeekend()
        ' Friday 5 January 2024 after the 15:00 pickup: no day flagged means Monday to Friday.
        Dim item As New DeliveryTimeToCustomerItem("PPL", "", 3, 15, 0, 2, 45, False, False, False, False, False, False, False)
        ' Friday 16:00 is past the 15:00 pickup, so the start falls on Monday 15:00; the stop adds
        ' 2 h 45 min, giving 17:45.
        Dim result = item.GetFirstValidStartStopTime(New Date(2024, 1, 5, 16, 0, 0))
        Assert.Equal(New Date(2024, 1, 8, 15, 0, 0), result.StartTime)
        Assert.Equal(New Date(2024, 1, 8, 17, 45, 0), result.StopTime)
        ' Saturday morning also lands on Monday, because weekend days are skipped when no day is
        ' flagged.
        Assert.Equal(New Date(2024, 1, 8, 15, 0, 0), item.GetFirstValidStartStopTime(New Date(2024, 1, 6, 9, 0, 0)).StartTime)
    End Sub

    <Fact>
    Public Sub DeliveryTimesGiveTheFastestHoursAndTheCappedPickupAmount()
        Dim times As New DeliveryTimes()
        ' An empty list gives Integer.MaxValue, so any real item is faster.
        Assert.Equal(Integer.MaxValue, times.GetFastersHours)
        Dim pickups As New PersonalPickups()
        pickups.Items.Add(New PersonalPickupItem(1, "Brno", "BR", 4))
        pickups.Items.Add(New PersonalPickupItem(2, "Praha", "PH", 9, False))
        times.Items.Add(New DeliveryTimeItem(10, False) With {.DeliveryToTimeHours = 48, .PersonalPickups = pickups})
        times.Items.Add(New DeliveryTimeItem(11, False) With {.DeliveryToTimeHours = 24})
        ' The faster of 48 and 24 hours.
        Assert.Equal(24, times.GetFastersHours)
        ' Only Brno's 4 counts; the Praha pickup created with False and amount 9 is left out.
        Assert.Equal("4", times.GetLimitedAmount(5))
        pickups.Items(0).Amount = 7
        ' Raising Brno to 7 passes limit 5, so the text becomes "> 5".
        Assert.Equal("> 5", times.GetLimitedAmount(5))
        Dim merged As New PersonalPickups()
        merged.AddWithoutDuplicates(pickups)
        merged.AddWithoutDuplicates(pickups)
        ' Merging the same list twice does not change the source pickup: its amount stays 7.
        Assert.Equal(7, pickups.Items(0).Amount)
    End Sub

End Class
