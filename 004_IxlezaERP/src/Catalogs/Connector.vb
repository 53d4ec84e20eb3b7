' Strips periods, spaces, commas, hyphens, underscores, slashes and apostrophes from a code, so
' "AB-12/3" becomes "AB123".
Imports Ixleza.ElvaLia
Namespace Catalogs
    Public Class Connector

        Public Shared Function CodeToCodePair(ByVal Code As String) As String
            Return Code.Replace(".", "").Replace(" ", "").Replace(",", "").Replace("-", "").Replace("_", "").Replace("/", "").Replace("'", "")
        End Function

    End Class

End Namespace
