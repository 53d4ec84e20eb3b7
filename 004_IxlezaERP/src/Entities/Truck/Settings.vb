' Serializable settings holding one Catalog.Availabilities value each for B2C and B2B.
Namespace Entities.Truck
    <Serializable()>
    Public Class Settings

        Public Property AvailabilityB2C As Catalog.Availabilities

        Public Property AvailabilityB2B As Catalog.Availabilities

    End Class
End Namespace
