' Holds serializable options: a certificate file and its password, language code, separate catalog
' availability for B2C and B2B, login credentials with an auth mode, the default vehicle detail
' view mode and the cross-reference source for aftermarket parts.
Namespace Entities.Laximo
<Serializable()> Public Class Settings
    Public Property CertificateFileName As String
    Public Property CertificatePassword As String

    ' Common Options

    Public Property LanguageCode As String

    ' Catalogs

    Public Property AvailabilityB2C As Catalog.Availabilities
    Public Property AvailabilityB2B As Catalog.Availabilities

    ' Login data

    Public Property Login As String
    Public Property Password As String
    Public Property AuthMode As String

    ' VehicleDetail

    Public Property DefaultViewMode As VehicleDetail.ViewModes

    ' Aftermarket

    Public Property CrossMethod As AftermarketParts.CrossSources
End Class
End Namespace
