' Holds the whisperer HTML for a vehicle search together with a total item count, both supplied
' through the constructor and passed back to the caller unchanged.
Imports System.Text.Json.Serialization

Namespace Entities


    <Serializable>
    Public Class GetVehicleSearchWhispersResponse

        Public Property WhispererHTMLContent As String

        Public Property TotalItemsCount As Integer

        Public Sub New(whispererHTMLContent As String, totalItemsCount As Integer)
            Me.WhispererHTMLContent = whispererHTMLContent
            Me.TotalItemsCount = totalItemsCount
        End Sub


    End Class

End Namespace
