' Holds an image's content type string and raw bytes. The nested ImageTypes enum names kinds of
' image, numbered 1 to 9, with 0 left unused.
Namespace Entities
Public Class Image
    Public Enum ImageTypes As Integer
        Slideshow = 1
        SelectedCategories = 2
        Product = 3
        ProductImageID = 4
        UniversalPartsCategory = 5
        TecDocConstructionGroup = 6
        TextAction = 7
        ArticleContent = 8
        BlogArticleThumbnail = 9
    End Enum

    Public Property ContentType As String
    Public Property Content As Byte()

    Public Sub New(contentType As String, content As Byte())
        Me.ContentType = contentType
        Me.Content = content
    End Sub
End Class
End Namespace
