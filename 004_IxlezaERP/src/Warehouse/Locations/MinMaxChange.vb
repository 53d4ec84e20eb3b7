' Carries one pending minimum/maximum change for a catalog item in a named sector of a warehouse.
' PresetChangesProcess passes each field to Sectors.SetMinMax, including limits left as Nothing.
Namespace Warehouse.Locations

    Public Class MinMaxChange
        Public Property WarehouseID As Integer = -1
        Public Property SectorName As String = ""
        Public Property CatalogItemID As Integer = -1
        Public Property Minimum As Integer? = Nothing
        Public Property Maximum As Integer? = Nothing

        Public Sub New(WarehouseID As Integer, SectorName As String, CatalogItemID As Integer)
            Me.WarehouseID = WarehouseID
            Me.SectorName = SectorName
            Me.CatalogItemID = CatalogItemID
        End Sub

    End Class

End Namespace
