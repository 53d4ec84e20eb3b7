' Exposes the library's Ixleza.ElvaLia.Documents.DocumentBase under this namespace, adding no
' members.
Imports Ixleza.ElvaLia.Database
Imports Ixleza.ElvaLia.Documents

Namespace Documents

    Public Class DocumentBase
        Inherits Ixleza.ElvaLia.Documents.DocumentBase

    End Class

End Namespace
