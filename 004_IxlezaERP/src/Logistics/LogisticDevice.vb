' Holds a device's ID, its name and its list of drive orders as public fields. The full
' constructor stores the given list itself.
Namespace Logistics
    Public Class LogisticDevice
        Public ID As Integer
        Public Name As String
        Public DriveOrders As List(Of DriveOrder)

        Public Sub New(id As Integer, name As String, driveOrders As List(Of DriveOrder))
            Me.ID = id
            Me.Name = name
            Me.DriveOrders = driveOrders
        End Sub
        Public Sub New()

        End Sub
    End Class
End Namespace
