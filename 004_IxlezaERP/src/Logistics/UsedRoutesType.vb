' Serializable pairing of an integer group ID with a route type.
Namespace Logistics
<Serializable()>
Public Structure UsedRoutesType

    Dim IDGroup As Integer
    Dim IDType As NSCore.Logistics.RouteType

End Structure
End Namespace
