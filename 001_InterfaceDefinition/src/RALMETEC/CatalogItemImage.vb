Namespace RALMETEC
    ''' <summary>
    ''' Empty public class in RALMETEC; it declares no data or behaviour.
    ''' </summary>
    Public Class CatalogItemImage
    End Class
End Namespace
