' Serializable TecDoc configuration: the data source connector, provider ID, documents URL,
' country and language codes, and per-channel availability. It also holds flags for using other
' TecDoc numbers, a dynamic API key with its expiration, navigation tree profile numbers for three
' vehicle kinds, and reverse tree options.
Namespace Entities.TecDoc

<Serializable>
Public Class Settings

    Public Property ConnectorType As NSCore.Catalogs.TecDOC.TecDocDataSource
    Public Property ProviderID As Integer
    Public Property DocumentsUrl As String
    Public Property CountryCode As String
    Public Property LanguageCode As String

    Public Property AvailabilityB2C As Catalog.Availabilities
    Public Property AvailabilityB2B As Catalog.Availabilities

    Public Property AreOtherTecDocNumbersUsed As Boolean
    Public Property AreOtherTecDocNumbersUsedWhenThereIsNoProduct As Boolean

    ''' <summary>
    ''' The key and DynamicAPIKeyExpiration are stored side by side. This class never compares the
    ''' expiration against the current time.
    ''' </summary>
    Public Property DynamicAPIKey As String
    Public Property GeneralNavigationTreeProfilePersonalVehicles As Integer
    Public Property GeneralNavigationTreeProfileCommercialVehicles As Integer
    Public Property GeneralNavigationTreeProfileMotorcycles As Integer
    Public Property DynamicAPIKeyExpiration As Date

    Public Property ShowReverseTecDocTree As Boolean
    Public Property ReverseApproachTreeClient As Integer

End Class

End Namespace
