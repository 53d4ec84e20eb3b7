' Holds SEO settings for three universal parts pages, each created up front rather than Nothing.
Namespace Entities.Seo

    <Serializable> _
    Public Class UniversalPartsPage

        Public Property Home As New Home

        Public Property ConstructionGroup As New ConstructionGroup

        Public Property ProductDetail As New ProductDetail

    End Class

End Namespace
