' Represents one translated text under a key, with either its ID and language or the source text
' it was translated from.
Imports Ixleza.ElvaLia.Culture
Namespace Entities
Public Class TranslationItem

    Public Property ID As Integer
    Public Property Key As String
    Public Property OriginalText As String
    Public Property Text As String
    Public Property Language As Languages

    ''' <summary>
    ''' Sets ID and Language but leaves OriginalText as Nothing.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal key As String, ByVal text As String, ByVal language As Languages)

        Me.ID = id
        Me.Key = key
        Me.Text = text
        Me.Language = language
    End Sub
    ''' <summary>
    ''' Leaves ID at 0 and Language at the enum's zero value, so a lookup by language finds such an
    ''' item only when that value is asked for.
    ''' </summary>
    Public Sub New(ByVal key As String, ByVal originalText As String, ByVal text As String)

        Me.Key = key
        Me.OriginalText = originalText
        Me.Text = text
    End Sub
End Class
End Namespace
