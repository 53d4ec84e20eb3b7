' Holds a vehicle's ID, its licence plate and three route-avoidance flags for tolls, highways and
' ferries. The parameterless constructor leaves every flag False and the plate Nothing.
Namespace Logistics
    Public Class LogisticVehicle
        Public ID As Integer
        Public LicensePlate As String
        Public AvoidToll As Boolean
        Public AvoidHighways As Boolean
        Public AvoidFerries As Boolean

        Public Sub New(id As Integer, licensePlate As String, avoidToll As Boolean, avoidHighways As Boolean, avoidFerries As Boolean)
            Me.ID = id
            Me.LicensePlate = licensePlate
            Me.AvoidToll = avoidToll
            Me.AvoidHighways = avoidHighways
            Me.AvoidFerries = avoidFerries
        End Sub

        Public Sub New()

        End Sub
    End Class
End Namespace
