' Groups five SEO text sets, one per reverse tree level; each property starts as a new SeoObject
' rather than Nothing.
Namespace Entities.Seo

    <Serializable> _
    Public Class ReverseTreePage

        Public Property Manufacturer As New SeoObject

        Public Property Model As New SeoObject

        Public Property Engine As New SeoObject

        Public Property ConstructionGroup As New SeoObject

        Public Property Products As New SeoObject

    End Class

End Namespace
