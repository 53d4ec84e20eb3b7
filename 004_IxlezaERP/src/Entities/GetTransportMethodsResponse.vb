' Returns the rendered list of transport methods as HTML along with the default transport's ID,
' both given at construction and still writable afterwards.
Namespace Entities

    Public Class GetTransportMethodsResponse

        Public Property DefaultTransportID As Integer

        Public Property TransportsHTMLContent As String

        Public Sub New(defaultTransportID As Integer, transportsHTMLContent As String)
            Me.DefaultTransportID = defaultTransportID
            Me.TransportsHTMLContent = transportsHTMLContent
        End Sub

    End Class

End Namespace
