' Keeps search configuration as parallel B2C and B2B settings. Each channel has a default search
' method and separate enabled flags for number, VIN, KBA, vehicle, Dorvonia, fulltext and smart
' search. A single default language is shared by both channels.
Namespace Entities

Public Class SearchSettings

    ''' <summary>
    ''' Nothing here checks that the chosen default method is also switched on by its matching
    ''' enabled flag.
    ''' </summary>
    Public Property DefaultSearchMethodB2C As Search.SearchTypes
    Public Property DefaultSearchMethodB2B As Search.SearchTypes

    Public Property NumberEnabledB2C As Boolean
    Public Property NumberEnabledB2B As Boolean

    Public Property VINEnabledB2C As Boolean
    Public Property VINEnabledB2B As Boolean

    Public Property KBAEnabledB2C As Boolean
    Public Property KBAEnabledB2B As Boolean

    Public Property VehicleEnabledB2C As Boolean
    Public Property VehicleEnabledB2B As Boolean

    Public Property DorvoniaEnabledB2C As Boolean
    Public Property DorvoniaEnabledB2B As Boolean

    Public Property FulltextEnabledB2C As Boolean
    Public Property FulltextEnabledB2B As Boolean

    Public Property IsSmartSearchB2CEnabled As Boolean
    Public Property IsSmartSearchB2BEnabled As Boolean

    ''' <summary>
    ''' Unlike the other settings, this one is not split per channel.
    ''' </summary>
    Public Property SmartSearchDefaultLanguage As NSCore.Culture.Languages
End Class

End Namespace
