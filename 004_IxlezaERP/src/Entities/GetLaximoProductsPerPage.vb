' Carries one page of rendered results: the filter HTML, the OE group HTML, the product HTML, and
' a flag that marks the final page.
Namespace Entities

    <Serializable>
    Public Class GetLaximoProductsPerPage

        Public Property FilterHTMLContent As String

        Public Property OEGroupsHTMLContent As String

        Public Property HTMLContent As String

        Public Property IsLastPage As Boolean

        ''' <summary>
        ''' The constructor takes the filter HTML third, after the product HTML, which is not the
        ''' order the properties are declared in, so callers must keep to this argument order.
        ''' </summary>
        Public Sub New(oeGroupsHTMLContent As String, htmlContent As String, filterHtmlContent As String, isLastPage As Boolean)
            Me.OEGroupsHTMLContent = oeGroupsHTMLContent
            Me.FilterHTMLContent = filterHtmlContent
            Me.HTMLContent = htmlContent
            Me.IsLastPage = isLastPage
        End Sub

    End Class

End Namespace
