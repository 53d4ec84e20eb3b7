' Groups a list of recorded locations with the licence, drive order, order index, user and vehicle
' they belong to, plus a creation date and distance totals, all as public fields. The full
' constructor keeps the given location list itself. The parameterless constructor leaves
' LocationList Nothing, every number zero and DateCreated at DateTime.MinValue.
Namespace Logistics.Map
    Public Class LogisticLocationSet
        Public ID As Integer
        Public LicenceID As Integer
        Public DriveOrderID As Integer
        Public DriveOrderIndex As Integer
        Public UserID As Integer
        Public VehicleID As Integer
        Public DateCreated As DateTime
        Public DistanceLength As Double
        Public DistanceTime As Integer
        Public LocationList As List(Of LogisticLocation)

        Sub New(id As Integer, licenceID As Integer, driveOrderID As Integer, driveOrderIndex As Integer, userID As Integer, vehicleID As Integer, dateCreated As Date, distanceLength As Double, distanceTime As Integer, locationList As List(Of LogisticLocation))
            Me.ID = id
            Me.LicenceID = licenceID
            Me.DriveOrderID = driveOrderID
            Me.DriveOrderIndex = driveOrderIndex
            Me.UserID = userID
            Me.VehicleID = vehicleID
            Me.DateCreated = dateCreated
            Me.DistanceLength = distanceLength
            Me.DistanceTime = distanceTime
            Me.LocationList = locationList
        End Sub

        Sub New()

        End Sub
    End Class

End Namespace
