' Checks that SeriesDocumentsList has exactly one entry for each SeriesDocuments value except _NA,
' each stored under its own ID.
Imports Ixleza.ERP.Documents

Public Class SerieInfoTests

    <Fact>
    Public Sub EverySeriesIsListedUnderItsOwnID()
        Dim List As SortedList(Of SeriesDocuments, SerieInfo) = SerieInfo.SeriesDocumentsList()
        Dim All As SeriesDocuments() = CType([Enum].GetValues(GetType(SeriesDocuments)), SeriesDocuments()).Where(Function(s) s <> SeriesDocuments._NA).ToArray()
        Assert.Equal(All.Length, List.Count)
        For Each Serie As SeriesDocuments In All
            Assert.Equal(Serie, List(Serie).ID)
        Next
        ' Spot check of the name and group text for one series.
        Assert.Equal("Faktura", List(SeriesDocuments.VD_Faktura).Name)
        Assert.Equal("Vydané doklady", List(SeriesDocuments.VD_Faktura).Group)
    End Sub

End Class
