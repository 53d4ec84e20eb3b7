' Holds vehicle items, created empty, and a TotalItemsCount defaulting to zero.
Namespace Entities

  Public Class Vehicles

    Public Property Items As List(Of VehicleItem)
    Public Property TotalItemsCount As Integer

    Public Sub New()

      Me.Items = New List(Of VehicleItem)

    End Sub

  End Class

End Namespace
