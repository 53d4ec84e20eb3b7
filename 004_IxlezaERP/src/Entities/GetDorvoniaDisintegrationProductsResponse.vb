' Returns one page of rendered products as HTML together with IsLastPage, which tells the caller
' whether more pages can still be requested.
Imports System.Text.Json.Serialization

Namespace Entities

    <Serializable>
    Public Class GetDorvoniaDisintegrationProductsResponse

        Public Property HTMLContent As String

        Public Property IsLastPage As Boolean

        Public Sub New(htmlContent As String, isLastPage As Boolean)
            Me.HTMLContent = htmlContent
            Me.IsLastPage = isLastPage
        End Sub

    End Class
End Namespace
