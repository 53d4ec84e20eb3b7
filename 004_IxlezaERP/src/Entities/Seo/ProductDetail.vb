' Two empty subclasses of SeoObject and SeoInformationObject; every member comes from their bases.
Namespace Entities.Seo
    <Serializable>
    Public Class ProductDetail
        Inherits SeoObject

    End Class

    <Serializable>
    Public Class ProductDetailInformations
        Inherits SeoInformationObject

    End Class
End Namespace
