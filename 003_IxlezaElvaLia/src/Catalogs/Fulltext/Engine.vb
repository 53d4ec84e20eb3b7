Namespace Catalogs.Fulltext

    ''' <summary>
    ''' The text rules of the full-text catalogue: how a text splits into keywords and which
    ''' keywords are codes.
    ''' </summary>
    Public Class Engine

        ''' <summary>
        ''' Splits a text into its keywords at white space and punctuation that does not occur
        ''' inside codes; hyphens, dots and slashes stay in the word. Example: "Filtr oleje (W 712/75)"
        ''' gives "Filtr", "oleje", "W", "712/75". Nothing gives no keyword.
        ''' </summary>
        Public Function PrepareKeyWords(ByVal Text As String) As String()
            If Text Is Nothing Then Return New String() {}
            Return Text.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf, ","c, ";"c, ":"c, "("c, ")"c, "["c, "]"c, "{"c, "}"c, """"c, "'"c, "!"c, "?"c, "+"c, "*"c, "="c, "<"c, ">"c, "|"c},
                              StringSplitOptions.RemoveEmptyEntries)
        End Function

        ''' <summary>
        ''' A keyword that holds a digit is taken for a code, such as "W712" or "0986452041"; codes
        ''' are found by their whole text only, words also by their endings.
        ''' </summary>
        Public Function IsProbablyCode(ByVal KeyWord As String) As Boolean
            Return KeyWord IsNot Nothing AndAlso KeyWord.Any(Function(c) Char.IsDigit(c))
        End Function

    End Class

End Namespace
