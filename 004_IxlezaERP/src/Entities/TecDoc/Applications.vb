' Holds one page of application items, grouped on demand by ManufacturerID, plus a flag marking
' the last page.
Namespace Entities.TecDoc
<Serializable()>
Public Class Applications

    Public Property Items As New List(Of ApplicationItem)
    Public ReadOnly Property GroupedItems As List(Of List(Of ApplicationItem))
        Get
            Return (From x In Items Group x By x.ManufacturerID Into Group Select Group.ToList()).ToList()
        End Get
    End Property
    Public Property IsLastPage As Boolean

End Class
End Namespace
