' Removes double and single quote characters from text; null, empty or whitespace-only input
' yields String.Empty.
Namespace Entities.Seo
    Public Module Validate
        Public Function ToString(text As String) As String
            Return If(Not String.IsNullOrWhiteSpace(text), text.Replace("""", "").Replace("'", ""), String.Empty)
        End Function
    End Module
End Namespace
