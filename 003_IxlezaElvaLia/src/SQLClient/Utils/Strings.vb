Imports System.Text

Namespace SQLClient.Utils

''' <summary>
''' A module, so that files that import SQLClient.Utils call its members without the module name.
''' </summary>
Public Module Strings

    ''' <summary>
    ''' Cuts the text to MaxLength characters (0 or less: no limit). Nothing gives an empty string.
    ''' The result is meant for a parameter value, so quotes stay as they are.
    ''' </summary>
    Public Function CorrectSQLStringRaw(ByVal Text As String, Optional ByVal MaxLength As Integer = 0) As String
        If Text Is Nothing Then Return ""
        If MaxLength > 0 AndAlso Text.Length > MaxLength Then Return Text.Substring(0, MaxLength)
        Return Text
    End Function

    ''' <summary>
    ''' The text for a literal between single quotes: cut to MaxLength, then each quote doubled.
    ''' </summary>
    Public Function CorrectSQLString(ByVal Text As String, Optional ByVal MaxLength As Integer = 0) As String
        Return CorrectSQLStringRaw(Text, MaxLength).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Drops -- line comments and /* */ block comments that stand outside string literals and
    ''' bracketed names. A line comment keeps its line break.
    ''' </summary>
    Public Function RemoveComments(ByVal Query As String) As String
        If Query Is Nothing Then Return Nothing
        Dim sb As New StringBuilder(Query.Length)
        Dim i As Integer = 0
        Dim closing As Char = Nothing
        While i < Query.Length
            Dim c As Char = Query(i)
            Dim nxt As Char = If(i + 1 < Query.Length, Query(i + 1), Nothing)
            If closing <> Nothing Then
                sb.Append(c)
                If c = closing Then closing = Nothing
                i += 1
            ElseIf c = "'"c OrElse c = """"c OrElse c = "["c Then
                closing = If(c = "["c, "]"c, c)
                sb.Append(c)
                i += 1
            ElseIf c = "-"c AndAlso nxt = "-"c Then
                While i < Query.Length AndAlso Query(i) <> vbCr AndAlso Query(i) <> vbLf
                    i += 1
                End While
            ElseIf c = "/"c AndAlso nxt = "*"c Then
                Dim e As Integer = Query.IndexOf("*/", i + 2)
                i = If(e < 0, Query.Length, e + 2)
                sb.Append(" "c)
            Else
                sb.Append(c)
                i += 1
            End If
        End While
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Writes the Cyrillic letters of Russian, Bulgarian, Serbian and Ukrainian in Latin letters;
    ''' any other character stays. Example: "Щётка" gives "Shchetka".
    ''' </summary>
    Public Function CyrilicToLatin(ByVal Text As String) As String
        Const Cyrillic As String = "абвгдеёжзийклмнопрстуфхцчшщъыьэюяіїєґђјљњћџ"
        Dim Latin As String() = {"a", "b", "v", "g", "d", "e", "e", "zh", "z", "i", "j", "k", "l", "m", "n", "o", "p", "r", "s", "t", "u", "f", "h", "c", "ch", "sh", "shch", "", "y", "", "e", "yu", "ya",
                                 "i", "yi", "ye", "g", "dj", "j", "lj", "nj", "c", "dz"}
        Dim sb As New StringBuilder
        For Each c As Char In If(Text, "")
            Dim i As Integer = Cyrillic.IndexOf(Char.ToLowerInvariant(c))
            If i < 0 Then
                sb.Append(c)
            ElseIf Char.IsUpper(c) AndAlso Latin(i).Length > 0 Then
                sb.Append(Char.ToUpperInvariant(Latin(i)(0)) & Latin(i).Substring(1))
            Else
                sb.Append(Latin(i))
            End If
        Next
        Return sb.ToString
    End Function

End Module

End Namespace
