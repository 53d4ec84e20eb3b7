' Serializable settings with separate B2C and B2B availabilities and an integer folder display
' limit.
Namespace Entities.UniversalParts
    <Serializable()>
    Public Class Settings
        Public Property AvailabilityB2C As Catalog.Availabilities
        Public Property AvailabilityB2B As Catalog.Availabilities
        ''' <summary>
        ''' Stays 0 unless assigned.
        ''' </summary>
        Public Property MaxDirectlyShownProductsInFolderLimit As Integer

    End Class
End Namespace
