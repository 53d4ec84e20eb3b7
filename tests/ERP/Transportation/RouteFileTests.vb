Imports Ixleza.ERP.Transportation

Public Class RouteFileTests

    ''' <summary>
    ''' Goes three directories up from the build output folder and then into
    ''' ERP/Transportation/Data, so it assumes the output folder lies three levels below the folder
    ''' that holds ERP.
    ''' </summary>
    Private Shared Function DataFile(Name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "ERP", "Transportation", "Data", Name)
    End Function

    <Fact>
    Public Sub CarrierRouteFilesAreParsed()
        Dim Dpd As New DPD.DeliveryRoutes
        ' Every line is parsed and only rows whose IsValid is true are kept, so the count of 2
        ' counts valid parsed rows, not lines in the file.
        Dim DpdRows = File.ReadAllLines(DataFile("dpd_routes.txt")).Select(Function(l) Dpd.GetDataFromString(l)).Where(Function(r) r.IsValid).ToList()
        Assert.Equal(2, DpdRows.Count)
        ' Index 1 is the second valid row. Values such as "0820" are compared as text, so their
        ' leading zeros must survive parsing.
        Assert.Equal({"SK", "81101", "81199", "101", "0820", "B07"}, {DpdRows(1).Kod_Zeme, DpdRows(1).PSC_OD, DpdRows(1).PSC_DO, DpdRows(1).Servisni_Kod, DpdRows(1).Depo, DpdRows(1).Trasa})

        ' Only the first line of each GEIS file is parsed. The export postcodes keep their inner
        ' space, while the domestic ones have none.
        Dim Export = New GEIS.DeliveryRoutes_Export().GetDataFromString(File.ReadAllLines(DataFile("geis_export.txt"))(0))
        Assert.Equal({"123", "SK", "010 01", "019 99", "R001"}, {Export.CisloDepa, Export.KodZeme, Export.PSC_OD, Export.PSC_DO, Export.DorucovaciTrasa})
        Dim Domestic = New GEIS.DeliveryRoutes_Vnitro().GetDataFromString(File.ReadAllLines(DataFile("geis_vnitro.txt"))(0))
        Assert.Equal({"456", "CZ", "10000", "10999", "T042"}, {Domestic.CisloDepa, Domestic.KodZeme, Domestic.PSC_OD, Domestic.PSC_DO, Domestic.DorucovaciTrasa})
        ' A short, malformed line must come back with IsValid false instead of throwing.
        Assert.False(New GEIS.DeliveryRoutes_Vnitro().GetDataFromString("XX456CZ 10000").IsValid)

        ' With no database the batch cannot be saved, so the parsed tours stay in it. The test host
        ' has no entry assembly to name the error log after, so logging must not throw.
        Ixleza.ElvaLia.Logs.Logger.ThrowExeptions = False
        Dim Gls As New GLS.DeliveryRoutes
        Gls.ImportRoutes(DataFile("gls_tours.xml"))
        ' BatchSize counts the parsed tours left in the batch. Batch is SQL text, so the Contains
        ' check depends on its exact spacing.
        Assert.Equal(2, Gls.BatchSize)
        Assert.Contains("SELECT         0 ,                1 ,                0 ,                7 ,                'CZ02' ,                'CZ',                 'Brno',                 '60200'", Gls.Batch)
    End Sub

End Class
