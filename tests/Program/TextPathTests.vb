Imports IXLEZA._7.VirtualPrinterMulti.Core

Public Class TextPathTests

    <Fact>
    Public Sub TextOutputHelpersBuildLineFeedsAndDropDiacritics()
        ' n gives n CRLF pairs, and zero or a negative count gives an empty string.
        Assert.Equal(vbCrLf & vbCrLf & vbCrLf, Print.GetNewLinesClearData(3))
        Assert.Equal("", Print.GetNewLinesClearData(0))
        Assert.Equal("", Print.GetNewLinesClearData(-2))
        ' Only the diacritics go; case, digits and punctuation stay.
        Assert.Equal("Uctenka c. 5 - Zluty kun", [Shared].STRING_OdstranDiakritiku("Účtenka č. 5 - Žlutý kůň"))
    End Sub

    <Fact>
    Public Sub PrintDirectToPortNeedsTheFileAndThePort()
        Dim missing As Exception = Assert.ThrowsAny(Of Exception)(Sub() Print.PrintDirectToPort(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString), "COM1"))
        ' A missing input file is reported with a message before any port is opened.
        Assert.Contains("Vstupní soubor nebyl nalezen", missing.Message)

        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllText(file, "RADEK 1" & vbCrLf)
        ' With the file present, an unknown port name surfaces as an IOException.
        Assert.ThrowsAny(Of IOException)(Sub() Print.PrintDirectToPort(file, "COM_NOT_THERE_" & Guid.NewGuid.ToString("N")))
        IO.File.Delete(file)
    End Sub

End Class
