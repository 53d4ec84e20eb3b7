' Carries one page of rendered results: the filter HTML, the OE group HTML, the product HTML, and
' IsLastPage so the caller can tell when no further page exists.
Imports System.Text.Json.Serialization

Namespace Entities

    <Serializable>
    Public Class GetLevamProductsPerPage

        Public Property FilterHTMLContent As String

        Public Property OEGroupsHTMLContent As String

        Public Property HTMLContent As String

        Public Property IsLastPage As Boolean

        ''' <summary>
        ''' Argument order is OE groups, products, filter, then the last-page flag, so the filter
        ''' string is third even though its property is declared first.
        ''' </summary>
        Public Sub New(oeGroupsHTMLContent As String, htmlContent As String, filterHtmlContent As String, isLastPage As Boolean)
            Me.OEGroupsHTMLContent = oeGroupsHTMLContent
            Me.FilterHTMLContent = filterHtmlContent
            Me.HTMLContent = htmlContent
            Me.IsLastPage = isLastPage
        End Sub

    End Class

End Namespace
