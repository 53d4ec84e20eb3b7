' Holds one Dorvonia catalog entry as an ID, an OE string and a manufacturer name, all supplied
' together at construction.
Namespace Entities
<Serializable>
Public Class CatalogDorvoniaItem
    Public Property ID As Integer
    Public Property OE As [String]
    Public Property ManufacturerName As [String]

    Public Sub New(id As Integer, oe As [String], manufacturerName As [String])
        Me.ID = id
        Me.OE = oe
        Me.ManufacturerName = manufacturerName
    End Sub
End Class
End Namespace
