Imports System.Text

Namespace Ecommerce
    Partial Public Class Utils

        ''' <summary>
        ''' One character and the Latin text that stands for it in a URL.
        ''' </summary>
        Public Class Character
            Public Property [From] As Char
            Public Property [To] As String

            Public Sub New([From] As Char, [To] As String)
                Me.From = [From]
                Me.To = [To]
            End Sub
        End Class

        ''' <summary>
        ''' The letters of the shop languages that a URL cannot hold as they are: lower-case letters
        ''' with diacritics to their base letter, ł to l, ß to ss, and Cyrillic letters written in
        ''' Latin ones.
        ''' </summary>
        Public Shared Function GetCharacterMapForLanguage() As List(Of Character)
            Dim Map As New List(Of Character) From {New Character("ł"c, "l"), New Character("ß"c, "ss")}
            For Each c As Char In "áäąćčďéěęëíĺľńňóôöőŕřśšťúůüűýźżžàâçèêîïùûÿ"
                Map.Add(New Character(c, c.ToString.Normalize(NormalizationForm.FormD).Substring(0, 1)))
            Next
            For Code As Integer = &H430 To &H45F
                Dim Latin As String = SQLClient.Utils.CyrilicToLatin(ChrW(Code))
                If Latin <> ChrW(Code) Then Map.Add(New Character(ChrW(Code), Latin))
            Next
            Return Map
        End Function

        ''' <summary>
        ''' Makes a text one segment of a URL: lower case, each mapped character replaced, any other
        ''' character than a-z and 0-9 turned into a hyphen, without repeated hyphens or hyphens at
        ''' the ends. Example: "Filtr oleje Škoda (W 712/75)" gives "filtr-oleje-skoda-w-712-75".
        ''' </summary>
        Public Shared Function TextToUrlFormat(ByVal Text As String, ByVal CharacterMap As List(Of Character)) As String
            Dim sb As New StringBuilder
            For Each c As Char In If(Text, "").ToLowerInvariant
                Dim Item As Character = CharacterMap.Find(Function(x) x.From = c)
                For Each l As Char In If(Item Is Nothing, c.ToString, Item.To)
                    If (l >= "a"c AndAlso l <= "z"c) OrElse Char.IsDigit(l) Then
                        sb.Append(l)
                    ElseIf sb.Length > 0 AndAlso sb(sb.Length - 1) <> "-"c Then
                        sb.Append("-"c)
                    End If
                Next
            Next
            Return sb.ToString.TrimEnd("-"c)
        End Function

    End Class
End Namespace
