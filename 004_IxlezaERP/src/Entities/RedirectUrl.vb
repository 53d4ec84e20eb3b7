' Holds one redirect entry: an integer ID, a name, source and target URL strings, and an integer
' Type.
Namespace Entities
Public Class RedirectUrl
    Public Property ID As Integer
    Public Property Name As String
    Public Property UrlFrom As String
    Public Property UrlTo As String
    Public Property Type As Integer

    ''' <summary>
    ''' Because this is the only constructor, all five values must be supplied together, though
    ''' every property stays writable afterwards.
    ''' </summary>
    Public Sub New(ByVal id As Integer, name As String, urlFrom As String, urlTo As String, type As Integer)
        Me.ID = id
        Me.Name = name
        Me.UrlFrom = urlFrom
        Me.UrlTo = urlTo
        Me.Type = type
    End Sub

End Class

End Namespace
