Namespace Core
''' <summary>
''' The preview window of a text print: the text as it would be sent, in a fixed-width font.
''' </summary>
Public Class FrmPreviewText
    Inherits Form

    Public Sub New(ByVal PrintText As String)
        Size = New Size(800, 700)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False,
                                       .Font = New Font(FontFamily.GenericMonospace, 9), .Dock = DockStyle.Fill, .Text = PrintText})
    End Sub
End Class
End Namespace
