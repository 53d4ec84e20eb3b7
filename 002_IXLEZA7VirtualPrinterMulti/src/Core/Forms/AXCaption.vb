Namespace Core.Forms
''' <summary>
''' The heading of a window: an image on the left, the caption in bold with the description under
''' it, and a line along the bottom edge.
''' </summary>
Public Class AXCaption
    Inherits UserControl

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, like the description.
    ''' </summary>
    Private iCaption As String = ""
    Private iDescription As String = ""
    Private iImage As Image

    Public Sub New()
        DoubleBuffered = True
    End Sub

    Public Property Caption As String
        Get
            Return iCaption
        End Get
        Set(value As String)
            iCaption = value
            ' Each setter calls Invalidate, so the heading is repainted with the new value.
            Invalidate()
        End Set
    End Property

    Public Property Description As String
        Get
            Return iDescription
        End Get
        Set(value As String)
            iDescription = value
            Invalidate()
        End Set
    End Property

    Public Property Image As Image
        Get
            Return iImage
        End Get
        Set(value As Image)
            iImage = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim textLeft As Integer = 12
        If iImage IsNot Nothing Then
            ' The image is drawn at its own size, 12 px from the left and centred vertically: a 48
            ' px image in a 75 px control lands at y = (75 - 48) \ 2 = 13.
            e.Graphics.DrawImage(iImage, 12, (Height - iImage.Height) \ 2, iImage.Width, iImage.Height)
            ' The text starts past the image with a 12 px margin and a 12 px gap, e.g. 24 + 48 =
            ' 72 for a 48 px image.
            textLeft = 24 + iImage.Width
        End If
        ' Using disposes the bold font at the end of every paint.
        Using captionFont As New Font(Font.FontFamily, 12, FontStyle.Bold)
            e.Graphics.DrawString(iCaption, captionFont, Brushes.Black, textLeft, 14)
        End Using
        e.Graphics.DrawString(iDescription, Font, Brushes.DimGray, textLeft + 2, 40)
        ' The line is drawn on row Height - 1, the last row inside the control.
        e.Graphics.DrawLine(Pens.Silver, 0, Height - 1, Width, Height - 1)
    End Sub
End Class
End Namespace
