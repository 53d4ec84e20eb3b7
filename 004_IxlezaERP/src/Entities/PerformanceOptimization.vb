' Groups four independent boolean switches for removing archived products or suppliers, or
' suppliers hidden on the e-shop. Each switch is False until it is set.
Namespace Entities
Public Class PerformanceOptimization

    Public Property RemoveProductsWithGroupArchivation As Boolean
    Public Property RemoveProductsWithProductArchivation As Boolean
    Public Property RemoveSuppliersHiddenOnEshop As Boolean
    Public Property RemoveArchivedSuppliers As Boolean

End Class
End Namespace
