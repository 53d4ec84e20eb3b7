Imports System.Runtime.CompilerServices

''' <summary>
''' Language.GetValue(ID, ...) reads a StringLibrary text: Czech for cs, English for every other
''' language, with the arguments put in its placeholders.
''' </summary>
Public Module StringLibraryExtensions

    <Extension()>
    Public Function GetValue(Language As Ixleza.ElvaLia.Culture.Languages, Text As StringLibrary.ID, ParamArray Args() As Object) As String
        Return String.Format(StringLibrary.Values(Text)(If(Language = Ixleza.ElvaLia.Culture.Languages.cs, 0, 1)), Args)
    End Function

End Module
