' Declares an internal document type that adds no members of its own and takes all its behaviour
' from DocumentBase.
Option Explicit On
Option Strict On

Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Catalogs
Imports Ixleza.ERP.Partners.Suppliers
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Culture

Namespace Documents.Internal

    Public Class Document

        Inherits DocumentBase

    End Class

End Namespace
