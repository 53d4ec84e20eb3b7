Imports System.Globalization
Imports Ixleza.ElvaLia

Public Class TypeExtensionsTests

    Public Sub New()
        ' A fresh instance is created for each test, so every test runs under the invariant
        ' culture.
        CultureInfo.CurrentCulture = CultureInfo.InvariantCulture
    End Sub

    <Fact>
    Public Sub ConversionsWordsCheckCharsAndFormats()
        Assert.Equal(42, "42".ToInt32())
        Assert.Equal(1.5, "1.5".ToDouble())
        Assert.Equal(New Date(2024, 12, 31, 10, 20, 30), "31.12.2024 10:20:30".ToDate())
        ' The whole part is spelled out in capitalised Czech words, and the fraction .5 is written
        ' as 50/100.
        Assert.Equal("Jeden Tisíc Dvě Sta Třicet Čtyři 50/100", "1234.5".NumberToWord())
        Assert.Equal("W", "12345678".GetControlChar(TypeExtensions.ControlCharType.Modulo36))
        ' Diacritics, spaces and punctuation are all removed.
        Assert.Equal("Capasyn", "Čáp a syn!".NxNormalize())
        Assert.Equal("+420601123456", "+420 601-123 456".ExtractPhoneNumber())
        ' 1536 bytes is 1.5 × 1024, giving "1.50 KB".
        Assert.Equal("1.50 KB", 1536L.FormatBytes())
    End Sub

    <Fact>
    Public Sub RoundingDefaultsAndUnparsableValues()
        ' Halves round to the even neighbour: 2.5 gives 2 and 3.5 gives 4.
        Assert.Equal(2, "2.5".ToInt32())
        Assert.Equal(4, "3.5".ToInt32())
        Assert.Equal(0, "abc".ToInt32())
        Assert.Equal(7, "abc".ToInt32(7))
        Assert.Equal(-1.0, "x".ToDouble(-1))
        ' The ISO form is not parsed and yields Date.MinValue. The dd.MM.yyyy form above does
        ' parse.
        Assert.Equal(Date.MinValue, "2024-12-31".ToDate())
        ' A value that is not a date yields the supplied default.
        Assert.Equal(New Date(2000, 1, 1), TypeExtensions.ToDate(5, New Date(2000, 1, 1)))
        Assert.Equal("", CType(Nothing, String).ExtractPhoneNumber())
    End Sub

    <Fact>
    Public Sub NumberWordsScalesAndFractions()
        Assert.Equal("Dvacet Pět Tisíc", "25000".NumberToWord())
        Assert.Equal("Dva Milióny Jedenáct", "2000011".NumberToWord())
        ' A zero fraction is omitted altogether.
        Assert.Equal("Dvanáct", "12,00".NumberToWord())
        ' The fraction ,129 is cut to 12/100, not rounded to 13, and the given separator "-" joins
        ' the parts instead of a space.
        Assert.Equal("Jedno Sto-12/100", "100,129".NumberToWord("-"))
    End Sub

    <Fact>
    Public Sub CheckCharsNormalizingAndByteUnits()
        Assert.Equal("1", "".GetControlChar(TypeExtensions.ControlCharType.Modulo36))
        ' True keeps the spaces, and the length 5 cuts the result to "Cap a".
        Assert.Equal("Cap a", "Čáp a syn".NxNormalize(True, 5))
        ' 5000000 / 1048576 = 4.768…, which prints as 4.77 MB.
        Assert.Equal("4.77 MB", 5000000L.FormatBytes())
        ' 1001 KB already switches to MB (1001/1024 = 0.98), so the unit changes above 1000 KB,
        ' not at 1024.
        Assert.Equal("0.98 MB", (1001L * 1024).FormatBytes())
    End Sub

End Class
