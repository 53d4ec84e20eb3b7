Namespace RALMETEC
    ''' <summary>
    ''' Empty class marked Serializable, so framework serializers accept its instances.
    ''' </summary>
    <Serializable>
    Public Class WebCatalogResult
    End Class
End Namespace
