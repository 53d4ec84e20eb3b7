' Serializable group of logistics points that share one plan point type and one time window.
Imports Ixleza.ElvaLia.Logistics.VehicleRouting

Namespace Logistics
<Serializable()>
Public Structure InputPoints

    Dim PointsArray As List(Of NSCore.Logistics.Point)
    Dim PointsType As NSCore.Logistics.PlanPointType
    Dim TimeWindow As TimeWindow

End Structure
End Namespace
