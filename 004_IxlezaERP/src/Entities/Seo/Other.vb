' Holds on/off switches for URL redirects, 404 handling, the sitemap link, stock-category
' visibility and indexing, plus a nested blog settings object. On a new instance every flag is
' False, every count is zero and the date format is Nothing, so all options start switched off.
Namespace Entities.Seo
    <Serializable()> Public Class OtherSettings
        Public Property IsRedirectUrlEnabled As Boolean
        Public Property IsRedirect404ToNotFoundPage As Boolean
        Public Property IsSitemapLinkDisplayed As Boolean
        Public Property IsRedirect404ToHomeEnabled As Boolean
        Public Property IsAllOnStockGoodsCategoryVisible As Boolean
        Public Property AreProductsOnlyOnStockIndexable As Boolean
        Public Property AreTecDocPagesByManufacturerIndexable As Boolean
        ''' <summary>
        ''' Created by the initializer so the nested blog settings exist on a freshly constructed
        ''' OtherSettings.
        ''' </summary>
        Public Property Blog As BlogSettings = New BlogSettings()

    End Class

    ''' <summary>
    ''' Counts and excerpt lengths are plain integers with no range check here.
    ''' </summary>
    <Serializable()> Public Class BlogSettings
        Public Property ShowBlogModuleOnHomePageB2B As Boolean
        Public Property ShowBlogModuleOnHomePageB2C As Boolean
        Public Property PostDateFormat As String
        Public Property PostPerPageHomePage As Integer
        Public Property PostPerPageMainPage As Integer
        Public Property PostPerPageCategory As Integer
        Public Property ExcerptHomePage As Integer
        Public Property ExcerptMainPage As Integer
        Public Property ExcerptCategory As Integer
        Public Property IsSetNoFollowOnLinkReadMore As Boolean
        ''' <summary>
        ''' The three style properties default to the zero value of BlogCategory.ViewModes until
        ''' set.
        ''' </summary>
        Public Property StyleHomePage As BlogCategory.ViewModes
        Public Property StyleMainPage As BlogCategory.ViewModes
        Public Property StyleCategory As BlogCategory.ViewModes

        Public Sub New()

        End Sub
    End Class

End Namespace
