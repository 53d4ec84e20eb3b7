Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Transportation

Public Class BarcodeTests

    <Fact>
    Public Sub CarrierBarcodesGetTheirCheckDigits()
        ' The eleven-digit parcel number gets a twelfth check digit, here 1.
        Dim Barcode = GLS.GLS.GetGLSBarcode("12345678901")
        Assert.Equal("123456789011", Barcode.Barcode)
        ' Surrounding spaces are trimmed before the check.
        Assert.Equal("123456789011", GLS.GLS.GetGLSBarcode(" 12345678901 ").Barcode)
        ' Too short a number gives a status instead of a barcode.
        Assert.Equal(GLS.GLS.GLSBarcodeParseStatus.InvalidParcelNumberLenght, GLS.GLS.GetGLSBarcode("1234").Status)
        Assert.Equal(0, GLS.GLS.GetGLSBarcodeControlChar("00000000003"))

        ' GEIS ignores a leading space, and returns -1 for input that is too short.
        Assert.Equal(1, GEIS.GEIS.GetTrackingNumberControlChar("12345678901"))
        Assert.Equal(-1, GEIS.GEIS.GetTrackingNumberControlChar("123"))
        Assert.Equal(1, GEIS.GEIS.GetTrackingNumberControlChar(" 12345678901"))
        ' The string extension gives the modulo 10 check character as text.
        Assert.Equal("6", "794".GetControlChar(TypeExtensions.ControlCharType.Modulo10))

        ' Czech Post check digits accept the "DR" prefix; the two nine-digit inputs below give 5
        ' and 0.
        Assert.Equal(4, TransportService.Transport.CzechPost_DR.GetCzechPostControlCharModulo11("DR00123456789"))
        Assert.Equal(5, TransportService.Transport.CzechPost_DR.GetCzechPostControlCharModulo11("000000000"))
        Assert.Equal(0, TransportService.Transport.CzechPost_DR.GetCzechPostControlCharModulo11("100000000"))
    End Sub

    <Fact>
    Public Sub GeisFieldsHaveFixedWidths()
        ' AN fields are padded on the right with spaces and cut to the width.
        Assert.Equal("ABC  ", GEIS.GEIS.GetStringFormated_Parcel_AN("ABC", 5))
        Assert.Equal("ABCDE", GEIS.GEIS.GetStringFormated_Parcel_AN("ABCDEFG", 5))
        ' The asterisk is dropped before padding, so "Nám. 5" gets two spaces to reach 8.
        Assert.Equal("Nám. 5  ", GEIS.GEIS.GetStringFormated_Parcel_AN("Nám. 5*", 8))
        ' CC fields keep the last digits that fit and are zero filled, even when empty.
        Assert.Equal("34567", GEIS.GEIS.GetStringFormated_Parcel_CC("1234567", 5))
        Assert.Equal("00000", GEIS.GEIS.GetStringFormated_Parcel_CC("", 5))
        ' FP writes the value with two implied decimals: 12,5 becomes 1250, zero padded to 8.
        Assert.Equal("00001250", GEIS.GEIS.GetStringFormated_Parcel_FP("12,5", 8))
        ' TC drops the inner spaces, then pads on the right to 12.
        Assert.Equal("603123456   ", GEIS.GEIS.GetStringFormated_Parcel_TC("603 123 456", 12))
        ' KD writes dates as year, month and day with no separators.
        Assert.Equal("20240506", GEIS.GEIS.GetStringFormated_Parcel_KD(New Date(2024, 5, 6)))
        ' Left padding uses spaces unless another character is given; Right keeps the first five
        ' characters of longer text.
        Assert.Equal("   AB", TransportService.Transport.CzechPost_DR.GetCzechPostStringFormated("AB", 5, TransportService.Transport.CzechPost.PaddingString.Left))
        Assert.Equal("00042", TransportService.Transport.CzechPost_DR.GetCzechPostStringFormated("42", 5, TransportService.Transport.CzechPost.PaddingString.Left, "0"c))
        Assert.Equal("ABCDE", TransportService.Transport.CzechPost_DR.GetCzechPostStringFormated("ABCDEFG", 5, TransportService.Transport.CzechPost.PaddingString.Right))
    End Sub

End Class
