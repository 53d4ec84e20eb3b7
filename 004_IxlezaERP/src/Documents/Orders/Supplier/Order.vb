' Supplier order type that adds no members and uses OrderBase's lookups unchanged.
Imports Ixleza.ERP.Documents.Internal

Namespace Documents.Orders.Supplier
Public Class Order

	Inherits OrderBase

End Class
End Namespace
