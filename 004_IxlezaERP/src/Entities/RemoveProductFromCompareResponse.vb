' Mirrors the add-to-compare response: after a product is removed from the comparison, it carries
' new button HTML and bar HTML, both set by the constructor.
Imports System.Text.Json.Serialization

Namespace Entities

    <Serializable>
    Public Class RemoveProductFromCompareResponse

        Public Property ButtonHTMLContent As String

        Public Property BarHTMLContent As String

        Public Sub New(buttonHTMLContent As String, barHTMLContent As String)
            Me.ButtonHTMLContent = buttonHTMLContent
            Me.BarHTMLContent = barHTMLContent
        End Sub

    End Class

End Namespace
