' Holds Products and ProductDetail SEO objects, created eagerly so neither starts as Nothing.
Namespace Entities.Seo
<Serializable>
Public Class SearchPage
    Public Property Products As New Products
    Public Property ProductDetail As New ProductDetail
End Class
End Namespace
