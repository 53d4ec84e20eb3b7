' Serializable bag of settings: a web-service login and password, a remote-control password, a
' contact ID, and six Catalog.Availabilities values, one each for B2C and B2B in the plain, remote
' and embedded variants.
Namespace Entities.ACI
    <Serializable>
    Public Class Settings
        Public Property WSLogin As String
        Public Property WSPassword As String
        Public Property RemoteControlPassword As String
        Public Property AvailabilityB2C As Catalog.Availabilities
        Public Property AvailabilityB2B As Catalog.Availabilities
        Public Property RemoteAvailabilityB2C As Catalog.Availabilities
        Public Property RemoteAvailabilityB2B As Catalog.Availabilities
        Public Property EmbeddedAvailabilityB2C As Catalog.Availabilities
        Public Property EmbeddedAvailabilityB2B As Catalog.Availabilities
        Public Property ContactID As Integer
    End Class
End Namespace
