' Packages the two HTML fragments produced when a product is added to the comparison, one for the
' button and one for the bar, and the constructor sets both.
Imports System.Text.Json.Serialization

Namespace Entities

    <Serializable>
    Public Class AddProductToCompareResponse

        Public Property ButtonHTMLContent As String

        Public Property BarHTMLContent As String

        Public Sub New(buttonHTMLContent As String, barHTMLContent As String)
            Me.ButtonHTMLContent = buttonHTMLContent
            Me.BarHTMLContent = barHTMLContent
        End Sub
    End Class

End Namespace
