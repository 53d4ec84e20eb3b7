' Serializable settings that pair two key strings with B2C and B2B availability values, a default
' ViewModes value and an embedded-mode switch.
Namespace Entities.Levam

    <Serializable>
    Public Class Settings

#Region "Members"

        Public Property ApiKey As String
        Public Property EmbeddedKey As String
        Public Property AvailabilityB2C As Catalog.Availabilities
        Public Property AvailabilityB2B As Catalog.Availabilities
        Public Property DefaultViewMode As VehicleDetail.ViewModes
        Public Property UseEmbeddedMode As Boolean

#End Region

    End Class

End Namespace
