' Holds an image URL and an optional iframe URL.
Namespace Entities
<Serializable>
Public Class ProductImage
    Public Property Url As String
    Public Property IframeUrl As String
    ''' <summary>
    ''' Is True only when IframeUrl holds a non-whitespace character, so Nothing, an empty string or
    ''' "  " all give False.
    ''' </summary>
    Public ReadOnly Property IsIframe() As Boolean
        Get
            Return Not String.IsNullOrWhiteSpace(IframeUrl)
        End Get
    End Property

    Sub New(url As String, iframeUrl As String)
        Me.Url = url
        Me.IframeUrl = iframeUrl
    End Sub
End Class
End Namespace
