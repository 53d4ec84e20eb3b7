Imports System.Drawing
Imports Ixleza.ElvaLia.Logistics
Imports Ixleza.ERP.Logistics.Colors

Public Class ColorPaletteTests

    <Fact>
    Public Sub GetColorWrapsAndRefusesNegativeIndexes()
        ' Indexes 7 and 9 still give palette colours, while a negative index gives White.
        Assert.Equal(Color.FromArgb(2, 119, 189), ColorPalette.GetColor(ColorPalettes.SoftModern, 7))
        Assert.Equal(Color.FromArgb(128, 128, 128), ColorPalette.GetColor(ColorPalettes.VibrantPowder, 9))
        Assert.Equal(Color.White, ColorPalette.GetColor(ColorPalettes.Pastel, -1))
        ' The extended entry also supplies a black or white colour for text, black for this entry.
        Assert.Equal(Color.Black, ColorPalette.GetColorExtended(ColorPalettes.Pastel, 3).ReadableBWColor)
    End Sub

End Class
