Namespace RALMETEC
    ''' <summary>
    ''' The ERP's stored image (bytes and MIME type, with its ImageTypes) under the web shop's name.
    ''' </summary>
    Public Class EshopImage
        Inherits Ixleza.ERP.Entities.Image

        Public Sub New(contentType As String, content As Byte())
            MyBase.New(contentType, content)
        End Sub
    End Class
End Namespace
