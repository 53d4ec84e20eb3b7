' Serializable pairing of a Priorita priority with a route type.
Imports Ixleza.ElvaLia.Partners

Namespace Logistics
<Serializable()>
Public Structure WaypointsDefs

    Dim Priority As Priorita
    Dim RouteType As NSCore.Logistics.RouteType

End Structure
End Namespace
