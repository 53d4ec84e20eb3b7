' Holds translation items and looks up a text by key and language.
Imports Ixleza.ElvaLia.Culture
Namespace Entities
Public Class Translations

    Public Property Items As List(Of TranslationItem)

    Public Sub New()

        Me.Items = New List(Of TranslationItem)
    End Sub
    ''' <summary>
    ''' Compares keys in lower case on both sides, checks with Exists and then searches again with
    ''' Find, and returns the first match's Text, or Nothing when there is none; for example, key
    ''' "Save" finds an item keyed "SAVE" in the same language.
    ''' </summary>
    Public Function GetText(ByVal key As String, language As Languages) As String

        If Me.Items.Exists(Function(x) x.Key.ToLower = key.ToLower And x.Language = language) Then
            Return Me.Items.Find(Function(x) x.Key.ToLower = key.ToLower And x.Language = language).Text
        Else : Return Nothing
        End If

    End Function
    Public Enum EditorFilters As Integer

        All = 1
        Untranslated = 2
    End Enum
End Class
End Namespace
