Imports InterfaceDefinition
Imports InterfaceDefinition.RALMETEC
Imports Ixleza.ERP.Ecommerce
Imports Ixleza.ERP.Entities

Public Class CatalogItemStockStatesTests

    <Fact>
    Public Sub TotalsAndTextsFollowTheStockViewSetting()
        Dim ss As New StockViewSetting(False)
        ss.Items.Add(New StockItem(1, "Main", "M"))
        ss.Items.Add(New StockItem(2, "Branch", "B") With {.IconsOnly = True})
        ' Warehouse 3 is marked Distributive. The totals below keep it apart from warehouses 1 and
        ' 2.
        ss.Items.Add(New StockItem(3, "Distributor", "D") With {.Distributive = True})
        Dim st As New CatalogItemStockStates With {.Sklad_Dodavatel_Dispozice = 3}
        st.Sklady.Add(1, 12)
        st.Sklady.Add(2, 1)
        st.Sklady.Add(3, 4)

        ' The non-distributive warehouses give 12 + 1 = 13.
        Assert.Equal(13, st.StavSkladuMimoDS(ss))
        ' The distributive warehouse's 4 plus the supplier's 3 give 7.
        Assert.Equal(7, st.StavDSSkladu(ss))
        ' The overall total adds everything: 12 + 1 + 4 + 3 = 20.
        Assert.Equal(20, st.StavSkladu)
        Assert.True(st(ss, False))
        Assert.Equal("1000", st.APSIOnStockSortValue(ss, 99))
        ' DefaultIndividual follows the global type; an IconsOnly warehouse shows no number
        Assert.Equal(">10", st.StavSkladuVcetneOmezeni(1, ss, StockViewTypes.DefaultIndividual, StockViewTypes.Top10))
        ' ShowStockBalance prints the plain quantity instead of a capped ">10".
        Assert.Equal("12", st.StavSkladuVcetneOmezeni(1, ss, StockViewTypes.ShowStockBalance, StockViewTypes.Top10))
        Assert.Equal("", st.StavSkladuVcetneOmezeni(2, ss, StockViewTypes.ShowStockBalance, StockViewTypes.Top10))
        ' The distributive total of 7 exceeds the Top5 cap, so it shows as ">5".
        Assert.Equal(">5", st.StavDSSkladVcetneOmezeni(ss, StockViewTypes.Top5, StockViewTypes.Top10))
        ' Excluding warehouse 1 leaves only warehouse 2's 1, which is under the cap and shown as
        ' is.
        Assert.Equal("1", st.StavOstatnichSkladuMimoDSVcetneOmezeni(1, ss, StockViewTypes.Top5, StockViewTypes.Top10))
    End Sub

End Class
