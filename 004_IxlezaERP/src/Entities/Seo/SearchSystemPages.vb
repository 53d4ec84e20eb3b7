' Declares one empty SeoObject subclass per page type, so each page gets a distinct type while
' sharing SeoObject's members. None adds fields or overrides anything, so behaviour rests wholly
' on SeoObject. The User Area region only groups declarations and has no runtime effect. Each
' class carries its own Serializable attribute because that attribute is not inherited; a subclass
' without it would fail binary serialization even if SeoObject has it.
Namespace Entities.Seo
    <Serializable>
    Public Class ArticlePage
        Inherits SeoObject
    End Class
    <Serializable>
    Public Class Post
        Inherits SeoObject
    End Class
    <Serializable>
    Public Class Category
        Inherits SeoObject
    End Class

#Region "User Area"
    <Serializable>
    Public Class Dashboard
        Inherits SeoObject
    End Class

    <Serializable>
    Public Class Order
        Inherits SeoObject
    End Class

    <Serializable>
    Public Class OrderSend
        Inherits SeoObject
    End Class

    <Serializable>
    Public Class OrderRecapitulation
        Inherits SeoObject
    End Class
    <Serializable>
    Public Class Basket
        Inherits SeoObject
    End Class
    <Serializable>
    Public Class Login
        Inherits SeoObject
    End Class
    <Serializable>
    Public Class ACIEmbeddedPage
        Inherits SeoObject
    End Class
    <Serializable>
    Public Class Registration
        Inherits SeoObject
    End Class


#End Region
    <Serializable>
    Public Class Contact
        Inherits SeoObject
    End Class
    <Serializable>
    Public Class Home
        Inherits SeoObject
    End Class

    <Serializable>
    Public Class ErrorPage
        Inherits SeoObject
    End Class

    <Serializable>
    Public Class Manufacturer
        Inherits SeoObject
    End Class

    <Serializable>
    Public Class Model
        Inherits SeoObject
    End Class

    <Serializable>
    Public Class Engine
        Inherits SeoObject
    End Class

    <Serializable>
    Public Class ConstructionGroup
        Inherits SeoObject
    End Class

    <Serializable>
    Public Class ActionDetail
        Inherits SeoObject
    End Class

    ''' <summary>
    ''' Products is also created by SearchPage.Products, so changes here reach the search page's SEO
    ''' object too.
    ''' </summary>
    <Serializable>
    Public Class Products
        Inherits SeoObject
    End Class

    <Serializable>
    Public Class InformationPage
        Inherits SeoObject
    End Class
End Namespace
