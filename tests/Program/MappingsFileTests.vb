Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports Ixleza.ERP.Printing.VirtualPrint

Public Class MappingsFileTests

    <Fact>
    Public Sub MappingsSavedByTheProgramLoadAgain()
        Dim file As String = Path.GetTempFileName()
        ' The collection starts with NullDate. The assertion at the end checks that saving and
        ' loading gives it a real date.
        Dim saved As New Mappings(Controler.NullDate)
        ' Arguments in order: report id, name, local printer, two flags, a command, two numbers, a
        ' cut sequence, two more flags, a port, the copy type and the duplex type. The first of
        ' those last two flags comes back as MappingLocked.
        saved.Add(New Mapping(12, "Faktura", "PDF", False, False, "", 1, 2, "", True, False, "", PrintCopyTypes.Separatly, DuplexType.Vertical))
        saved.Add(New Mapping(31, "Účtenka", "", True, True, "lp %FILE%", 3, 0, "i", False, True, "COM2", PrintCopyTypes.COmplete, DuplexType.Inherit))

        ' The file is written by the Print side and read by Controler, so both must agree on one
        ' format.
        Print.SavePrinterMappings(file, saved, "VP1", Nothing)
        Dim loaded As Mappings = Controler.LoadPrinterMappings(file)

        Assert.Equal(2, loaded.Count)
        Assert.Equal("PDF", loaded(12).LocalPrinter)
        Assert.True(loaded(12).MappingLocked)
        Assert.Equal(2, loaded(12).TextFileLFHeader)
        ' Separatly and PrintCopyAsStandAloneTask compare equal, so they share one value. The same
        ' holds for COmplete and PrintCopyViaPrinterDriver below.
        Assert.Equal(PrintCopyTypes.PrintCopyAsStandAloneTask, loaded(12).PrintCopyType)
        Assert.Equal(DuplexType.Vertical, loaded(12).DuplexType)
        Assert.Equal("Účtenka", loaded(31).ReportName)
        Assert.True(loaded(31).GenerateTextOutput)
        Assert.Equal("lp %FILE%", loaded(31).ExternalAppCommand)
        Assert.Equal("i", loaded(31).CutPaperSequence)
        Assert.Equal("COM2", loaded(31).DirectPortName)
        Assert.Equal(PrintCopyTypes.PrintCopyViaPrinterDriver, loaded(31).PrintCopyType)
        ' A mapping saved with DuplexType.Inherit loads back as Simplex.
        Assert.Equal(DuplexType.Simplex, loaded(31).DuplexType)
        Assert.NotEqual(Controler.NullDate, loaded.MappingsDate)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub MappingsDatedInAnotherCultureStillLoad()
        Dim file As String = Path.GetTempFileName()
        ' The file carries only four attributes and a dd.MM.yyyy date, so loading must cope with
        ' missing attributes and a day-first date.
        IO.File.WriteAllText(file, "<?xml version=""1.0""?><Ixleza.VirtualPrintServer><Mappings MappingsDate=""31.12.2024 13:45:00"">" &
                                   "<Mapping IDReport=""12"" ReportName=""Faktura"" LocalPrinter=""PDF"" GenerateTextOutput=""False"" /></Mappings></Ixleza.VirtualPrintServer>")
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under en-US, "31.12.2024" does not fit the month-first order, which is what this test
        ' exercises.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Assert.Equal("PDF", Controler.LoadPrinterMappings(file)(12).LocalPrinter)
        Finally
            ' The culture is restored and the file deleted even when the assertion fails.
            Threading.Thread.CurrentThread.CurrentCulture = culture
            IO.File.Delete(file)
        End Try
    End Sub

End Class
