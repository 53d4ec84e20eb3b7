' Carries one page of rendered results: the OE group HTML, the product HTML, and IsLastPage so the
' caller knows when to stop paging. The constructor sets all three.
Imports System.Text.Json.Serialization

Namespace Entities

    <Serializable>
    Public Class GetDorvoniaProductsPerPage

        Public Property OEGroupsHTMLContent As String

        Public Property HTMLContent As String

        Public Property IsLastPage As Boolean

        Public Sub New(oeGroupsHTMLContent As String, htmlContent As String, isLastPage As Boolean)
            Me.OEGroupsHTMLContent = oeGroupsHTMLContent
            Me.HTMLContent = htmlContent
            Me.IsLastPage = isLastPage
        End Sub

    End Class
End Namespace
