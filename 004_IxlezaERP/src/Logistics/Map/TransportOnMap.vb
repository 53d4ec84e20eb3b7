Namespace Logistics.Map
    ''' <summary>
    ''' The transport of an order shown on the map. No member is read yet.
    ''' </summary>
    Public Class TransportOnMap
    End Class
End Namespace
