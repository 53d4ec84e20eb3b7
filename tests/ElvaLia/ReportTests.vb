Imports System.Drawing
Imports Ixleza.ElvaLia.Communication.Email.Report

Public Class ReportTests

    <Fact>
    Public Sub HtmlReportWithTablesRowsAndCells()
        Dim Rep As New Report With {.HeaderText = "Denní report"}
        ' The table has two columns. The preferred width of column 0 appears as width="120" on the
        ' cell in that column.
        Dim Table As New ReportTable(2)
        Table.PrefferedWidth(0) = 120
        Dim Row = Table.AddRow()
        Row.AddCell("Položka").Bold = True
        ' A cell spanning two columns gets colspan="2", and its line break is written as <br />.
        Row.AddCell(2, "a" & vbNewLine & "b").ForeColor = Color.Red
        Rep.AddTable(Table)

        Dim HTML = Rep.HTMLContent
        Assert.StartsWith("<!DOCTYPE html><html>", HTML)
        Assert.Contains("<b>Denní report</b>", HTML)
        Assert.Contains("width=""100%"" bgcolor=""white""  class=""border"">", HTML)
        ' These assertions fix the exact spacing of the HTML. A cell with no alignment set writes
        ' text-align:0, while one set to Right writes the name.
        Assert.Contains("<td  width=""120""  style=""text-align:0;font-size: 12px;color:Black""  bgcolor=""White""> <b>Položka</b></td>", HTML)
        Assert.Contains("<td style=""text-align:0;font-size: 12px;color:Red""  bgcolor=""White"" colspan=""2""> a<br />b</td>", HTML)
        Assert.EndsWith("</body></html>", HTML)
    End Sub

    <Fact>
    Public Sub FixedLayoutWithoutBorderAndAlignedCell()
        Dim Rep As New Report
        ' A fixed layout yields table-layout: fixed with width unset, and a hidden border drops
        ' class="border".
        Dim Table As New ReportTable(1) With {.FixedLayout = True, .BorderVisible = False}
        Table.AddRow().AddCell("x").TextAlign = TextAlign.Right
        Rep.AddTable(Table)
        ' The second table has no rows.
        Rep.AddTable(New ReportTable(1))

        Dim HTML = Rep.HTMLContent
        Assert.Contains("width=""unset"" style=""table-layout: fixed;"" bgcolor=""white"" >", HTML)
        Assert.Contains("text-align:Right;", HTML)
        ' Splitting on height="20" and subtracting one counts the occurrences; two are expected
        ' for these two tables.
        Assert.Equal(2, HTML.Split(New String() {"height=""20"""}, StringSplitOptions.None).Length - 1)
    End Sub

End Class
