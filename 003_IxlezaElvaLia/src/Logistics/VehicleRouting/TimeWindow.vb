' Holds a from/to pair that is -1 for both when unset and prints as "[from-to]", so an unset
' window gives "[-1--1]".
Namespace Logistics.VehicleRouting
Public Class TimeWindow

    Public Property from As Long = -1
    Public Property [to] As Long = -1

    Public Sub New()
    End Sub

    Public Sub New(from As Long, [to] As Long)
        Me.from = from
        Me.to = [to]
    End Sub

    Public Overrides Function ToString() As String
        Return "[" & from & "-" & [to] & "]"
    End Function

End Class
End Namespace
