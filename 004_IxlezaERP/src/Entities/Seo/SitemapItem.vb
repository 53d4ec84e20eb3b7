Namespace Entities.Seo
    ''' <summary>
    ''' Marked Serializable, but with no fields there is nothing in it to serialize.
    ''' </summary>
    <Serializable()>
    Public Class SitemapItem
    End Class
End Namespace
