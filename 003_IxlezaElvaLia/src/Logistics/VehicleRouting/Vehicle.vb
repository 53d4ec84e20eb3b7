' Holds a vehicle's ordered route points and totals; it counts as empty while the matrix duration
' and the distance are both zero.
Namespace Logistics.VehicleRouting
Public Class Vehicle

    Public Property OrderedPoints As List(Of Point) = New List(Of Point)
    Public Property DurationMatrix As Long = 0
    Public Property DurationReal As Long = 0
    Public Property Distance As Long = 0

    Public Function IsEmpty() As Boolean
        Return DurationMatrix = 0 AndAlso Distance = 0
    End Function
End Class
End Namespace
