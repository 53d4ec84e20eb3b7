' Serializable settings holding separate availability values for B2C and B2B.
Namespace Entities.ServiceData
    <Serializable()>
    Public Class Settings
        Public Property AvailabilityB2C As Catalog.Availabilities
        Public Property AvailabilityB2B As Catalog.Availabilities
    End Class
End Namespace
