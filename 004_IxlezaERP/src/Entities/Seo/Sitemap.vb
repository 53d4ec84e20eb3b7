' One sitemap chunk: an empty SitemapItem list plus PageItemsCountOffset and TotalItemsCount.
Namespace Entities.Seo
<Serializable>
Public Class Sitemap
    Public Property PageItemsCountOffset As Integer
    Public Property TotalItemsCount As Integer
    Public Property Items As New List(Of SitemapItem)
End Class
End Namespace
