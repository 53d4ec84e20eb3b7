' Supplies named colour palettes and map-marker colours, plus a wrapper that chooses black or
' white text to read on a given background. ColorPalette builds every palette as a fresh list on
' each call and maps any integer index onto it by wrapping. Out-of-range requests fall back to
' defaults instead of throwing: white for the plain palettes and the red marker for marker
' lookups. ColorExtended and ColorGoogleMapsMSMarker can be built directly or come back from
' ColorPalette's lookups.
Imports System.Drawing
Imports Ixleza.ElvaLia.Logistics

Namespace Logistics.Colors

    Public Class ColorExtended
        Public Property Color As Color = Color.White

        ''' <summary>
        ''' Weights the channels by perceived brightness and normalises to 0–1. For example,
        ''' (225,5,19) gives 72.38/255 ≈ 0.28, so the text is white; pastel (253,253,151) gives
        ''' 241.37/255 ≈ 0.95, so the text is black. Exactly 0.5 counts as dark.
        ''' </summary>
        Public ReadOnly Property ReadableBWColor As Color
            Get
                ' The alpha channel is ignored, so a mostly transparent colour is judged only by
                ' its RGB values.
                If (0.299 * Me.Color.R + 0.587 * Me.Color.G + 0.114 * Me.Color.B) / 255 > 0.5 Then
                    Return System.Drawing.Color.Black
                Else
                    Return System.Drawing.Color.White
                End If
            End Get
        End Property

        Public Sub New(Color As Color)
            Me.Color = Color
        End Sub

        Public Shared Function GetFromColor(Color As Color) As ColorExtended
            Return New ColorExtended(Color)
        End Function

    End Class

    Public Class ColorGoogleMapsMSMarker
        ''' <summary>
        ''' The icon address is this fixed base path followed by Name and ".png", so Name must match
        ''' an icon file stored there.
        ''' </summary>
        Private Const URLPath As String = "http://www.google.com/mapfiles/ms/micons/"

        Public Property Color As Color = Nothing
        Public Property Name As String = ""
        Public ReadOnly Property FileName As String
            Get
                Return Me.Name & ".png"
            End Get
        End Property
        Public ReadOnly Property IconURL As String
            Get
                Return URLPath & FileName
            End Get
        End Property

        Public Sub New(Color As Color, Name As String)
            Me.Color = Color
            Me.Name = Name
        End Sub

        ''' <summary>
        ''' Searches the fixed marker palette by exact Color equality. System.Drawing.Color equality
        ''' also compares how the colour was created, so a named colour does not match a FromArgb
        ''' value with the same components.
        ''' </summary>
        Public Shared Function GetFromColor(Color As Color) As ColorGoogleMapsMSMarker
            For Each cp In ColorPalette.GetPaletteGoogleMapsMSMarker
                If cp.Color = Color Then
                    Return cp
                End If
            Next
            ' No match gives a new marker equal in value to the first palette entry, red.
            Return New ColorGoogleMapsMSMarker(System.Drawing.Color.FromArgb(253, 117, 103), "red")
        End Function
    End Class

    Public Class ColorPalette
        ''' <summary>
        ''' A palette value without a Case returns an empty list, which GetColor and
        ''' GetColorExtended then turn into white.
        ''' </summary>
        Public Shared Function GetPalette(Palette As ColorPalettes) As List(Of Color)
            Dim pal As New List(Of Color)
            Select Case Palette
                Case ColorPalettes.SoftModern
                    pal.Add(System.Drawing.Color.FromArgb(225, 5, 19))
                    pal.Add(System.Drawing.Color.FromArgb(2, 119, 189))
                    pal.Add(System.Drawing.Color.FromArgb(239, 108, 0))
                    pal.Add(System.Drawing.Color.FromArgb(106, 27, 154))
                    pal.Add(System.Drawing.Color.FromArgb(26, 35, 126))
                    pal.Add(System.Drawing.Color.FromArgb(46, 125, 50))
                Case ColorPalettes.Pastel
                    pal.Add(System.Drawing.Color.FromArgb(204, 153, 201))
                    pal.Add(System.Drawing.Color.FromArgb(158, 193, 207))
                    pal.Add(System.Drawing.Color.FromArgb(158, 224, 158))
                    pal.Add(System.Drawing.Color.FromArgb(253, 253, 151))
                    pal.Add(System.Drawing.Color.FromArgb(254, 177, 68))
                    pal.Add(System.Drawing.Color.FromArgb(255, 102, 99))
                Case ColorPalettes.VibrantPowder
                    pal.Add(System.Drawing.Color.FromArgb(230, 25, 75))
                    pal.Add(System.Drawing.Color.FromArgb(245, 130, 48))
                    pal.Add(System.Drawing.Color.FromArgb(255, 225, 25))
                    pal.Add(System.Drawing.Color.FromArgb(210, 245, 60))
                    pal.Add(System.Drawing.Color.FromArgb(60, 180, 75))
                    pal.Add(System.Drawing.Color.FromArgb(70, 240, 240))
                    pal.Add(System.Drawing.Color.FromArgb(0, 130, 200))
                    pal.Add(System.Drawing.Color.FromArgb(145, 30, 180))
                    pal.Add(System.Drawing.Color.FromArgb(240, 50, 230))
                    pal.Add(System.Drawing.Color.FromArgb(128, 128, 128))
            End Select
            Return pal
        End Function

        Public Shared Function GetPaletteGoogleMapsMSMarker() As List(Of ColorGoogleMapsMSMarker)
            Return New List(Of ColorGoogleMapsMSMarker) From
                {
                New ColorGoogleMapsMSMarker(System.Drawing.Color.FromArgb(253, 117, 103), "red"),
                New ColorGoogleMapsMSMarker(System.Drawing.Color.FromArgb(253, 245, 105), "yellow"),
                New ColorGoogleMapsMSMarker(System.Drawing.Color.FromArgb(105, 145, 253), "blue"),
                New ColorGoogleMapsMSMarker(System.Drawing.Color.FromArgb(0, 230, 77), "green"),
                New ColorGoogleMapsMSMarker(System.Drawing.Color.FromArgb(103, 221, 221), "lightblue"),
                New ColorGoogleMapsMSMarker(System.Drawing.Color.FromArgb(248, 154, 15), "orange"),
                New ColorGoogleMapsMSMarker(System.Drawing.Color.FromArgb(230, 97, 172), "pink"),
                New ColorGoogleMapsMSMarker(System.Drawing.Color.FromArgb(142, 103, 253), "purple")
                }
        End Function

        ''' <summary>
        ''' Wraps the index with Mod, so colours repeat cyclically. With VibrantPowder's 10 entries,
        ''' index 13 becomes 3 and returns (210,245,60). A negative index returns white instead of
        ''' wrapping. Each call rebuilds the palette up to three times.
        ''' </summary>
        Public Shared Function GetColor(Palette As ColorPalettes, Index As Integer) As Color
            If GetPalette(Palette).Count = 0 Or Index < 0 Then
                Return System.Drawing.Color.White
            Else
                Return GetPalette(Palette)(Index Mod GetPalette(Palette).Count)
            End If
        End Function

        ''' <summary>
        ''' Follows the same index rules as GetColor, but wraps the result, including the white
        ''' fallback, in a ColorExtended.
        ''' </summary>
        Public Shared Function GetColorExtended(Palette As ColorPalettes, Index As Integer) As ColorExtended
            If GetPalette(Palette).Count = 0 Or Index < 0 Then
                Return New ColorExtended(System.Drawing.Color.White)
            Else
                Return New ColorExtended(GetPalette(Palette)(Index Mod GetPalette(Palette).Count))
            End If
        End Function

        ''' <summary>
        ''' The marker palette has 8 entries, so index 9 wraps to 1 and returns yellow. A negative
        ''' index gives the red default.
        ''' </summary>
        Public Shared Function GetColorGoogleMapsMSMarker(Index As Integer) As ColorGoogleMapsMSMarker

            If GetPaletteGoogleMapsMSMarker.Count = 0 Or Index < 0 Then
                Return New ColorGoogleMapsMSMarker(System.Drawing.Color.FromArgb(253, 117, 103), "red")
            Else
                Return GetPaletteGoogleMapsMSMarker()(Index Mod GetPaletteGoogleMapsMSMarker.Count)
            End If
        End Function
    End Class

End Namespace
