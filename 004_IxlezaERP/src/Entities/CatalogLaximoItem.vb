' Wraps a single OE string for a Laximo catalog entry.
Namespace Entities
<Serializable>
Public Class CatalogLaximoItem
    Public Property OE As [String]

    Sub New(oe As [String])
        Me.OE = oe
    End Sub
End Class
End Namespace
