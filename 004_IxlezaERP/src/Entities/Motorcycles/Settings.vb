' Stores the catalog availability used for motorcycles, with one value for B2C customers and one
' for B2B customers.
Namespace Entities.Motorcycles
    <Serializable>
    Public Class Settings

        Public Property AvailabilityB2C As Catalog.Availabilities
        Public Property AvailabilityB2B As Catalog.Availabilities

        Public Sub New()

        End Sub
    End Class
End Namespace
