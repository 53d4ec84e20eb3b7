' Holds five numbered custom text variables: CustomVariable keys each one by Languages, while
' CurrentLanguageCustomVariable carries the same five as plain strings. None of the lists is
' created, so each starts as Nothing.
Imports Ixleza.ElvaLia.Culture

Namespace Entities.Seo
<Serializable>
Public Class CustomVariable
    ''' <summary>
    ''' SortedList keeps one entry per language; Add with an existing key throws.
    ''' </summary>
    Public Property Variable1 As SortedList(Of Languages, String)
    Public Property Variable2 As SortedList(Of Languages, String)
    Public Property Variable3 As SortedList(Of Languages, String)
    Public Property Variable4 As SortedList(Of Languages, String)
    Public Property Variable5 As SortedList(Of Languages, String)
End Class

<Serializable>
Public Class CurrentLanguageCustomVariable
    Public Property Variable1 As String
    Public Property Variable2 As String
    Public Property Variable3 As String
    Public Property Variable4 As String
    Public Property Variable5 As String
End Class
End Namespace
