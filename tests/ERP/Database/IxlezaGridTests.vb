' Checks the SQL that IxlezaGridBand builds around a preselection: paging applied to the
' preselected ID query, the join back to the table, reloading chosen records and counting rows.
Imports Ixleza.ERP.Database

Public Class IxlezaGridTests

    <Fact>
    Public Sub PreselectedBandPagesIdsAndReloadsWithoutTheJoin()
        Dim Pre As New IxlezaGrid.IxlezaGridBandPreselection("SELECT ID FROM Orders WHERE Open = 1", IxlezaGrid.IxlezaGridBandPreselection.TempTableMode.MemoryTable)
        ' Indexing the preselection by table, key column and alias gives the FROM text that joins
        ' that table to the preselected IDs.
        Dim Selection As String = "SELECT o.ID, o.Number FROM" & Pre("Orders", "ID", "o")
        Dim Band As New IxlezaGrid.IxlezaGridBand(Pre, Selection, "", "o.Number")
        Band.PagingEnabled = True
        ' Page 2 with 100 rows per page gives OFFSET 200 in the query below, so CurrentPage counts
        ' from zero.
        Band.CurrentPage = 2
        Band.PageSize = 100

        Dim Display As String = Band.GetQueryDisplay()
        Assert.StartsWith("DECLARE         @IDs table (PreselectionID int) INSERT INTO     @IDs (PreselectionID)                 SELECT ID FROM Orders WHERE Open = 1 ORDER BY ID OFFSET 200 ROWS FETCH NEXT 100 ROWS ONLY", Display)
        Assert.Contains("JOIN [Orders] o WITH (NOLOCK) ON [o].[ID] = IDs.PreselectionID", Display)
        ' The band's ORDER BY is left out of the display query; rows are paged by the ORDER BY ID
        ' inside the preselection.
        Assert.DoesNotContain("ORDER BY o.Number", Display)

        ' Reloading records uses the plain table, [Orders] o, in place of the preselection join
        ' and filters by the given IDs.
        Assert.Equal("SELECT * FROM (SELECT o.ID, o.Number FROM [Orders] o ) DTBL WHERE ID IN  (5,7)", Band.GetQueryRecordUpdate(New List(Of Integer) From {5, 7}))
        Assert.Equal("SELECT COUNT    ([ID]) as TotalRows FROM            (                SELECT ID FROM Orders WHERE Open = 1                 ) DTBL ", Band.GetQueryCount())
    End Sub

    <Fact>
    Public Sub BandWithUnsetPreselectionCountsRowsOnOnePage()
        Dim Pre As New IxlezaGrid.IxlezaGridBandPreselection("SELECT ID FROM Orders", IxlezaGrid.IxlezaGridBandPreselection.TempTableMode._notset)
        Dim Band As New IxlezaGrid.IxlezaGridBand(Pre, "SELECT ID FROM Orders", "", "")
        ' With mode _notset the count query wraps the selection as given, with no temporary table.
        Assert.Equal("SELECT COUNT ([ID]) as TotalRows FROM (SELECT ID FROM Orders) DTBL ", Band.GetQueryCount())
        Band.TotalRows = 5000
        ' Paging is left off, so 5000 rows still make one page.
        Assert.Equal(1, Band.TotalPageCount)
    End Sub

End Class
