' Carries one slide's ID, name, description, link and new-tab flag. Slideshow.Add compares ID to
' reject duplicates.
Namespace Entities
Public Class SlideshowItem
    Public Property ID As Integer
    Public Property Name As String
    Public Property Description As String
    Public Property Url As String
    Public Property OpenInNewTab As Boolean

    Public Sub New(id As Integer, name As String, description As String, url As String, openInNewTab As Boolean)
        Me.ID = id
        Me.Name = name
        Me.Description = description
        Me.Url = url
        Me.OpenInNewTab = openInNewTab
    End Sub
End Class
End Namespace
