' Stores settings for the Levam data source as typed properties over the Configuration(Of Levam)
' store: the API key, the embedded key, whether embedded mode is used, and the default view of
' construction groups. Each getter reads with a fallback, and each setter writes under the same
' numeric identifier.
Imports System.ComponentModel
Imports Ixleza.ElvaLia

Namespace Config.Global.Catalogs
Public Class Levam
    Inherits Configuration(Of Levam)

    <DisplayName("API klíč")>
    <Category("Zdroje dat")>
    <Description("")>
    Public Property ApiKey() As String
        Get
            Return GetValueString(8110769, "")
        End Get
        Set(ByVal value As String)
            SetValueString(8110769, value)
        End Set
    End Property

    <DisplayName("Embedded klíč")>
    <Category("Zdroje dat")>
    <Description("")>
    Public Property EmbeddedKey() As String
        Get
            Return GetValueString(8110884, "")
        End Get
        Set(ByVal value As String)
            SetValueString(8110884, value)
        End Set
    End Property

    <DisplayName("Použít embedded režim")>
    <Category("Zdroje dat")>
    <Description("")>
    Public Property UseEmbeddedMode() As Boolean
        Get
            Return GetValueBoolean(8110897, False)
        End Get
        Set(ByVal value As Boolean)
            SetValueBoolean(8110897, value)
        End Set
    End Property

    <DisplayName("Výchozí zobrazení konstrukčních skupin")>
    <Category("Zdroje dat")>
    <Description("")>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    Public Property DefaultViewMode() As Entities.Levam.VehicleDetail.ViewModes
        Get
            ' The view mode is kept as an integer and cast to ViewModes, with 0 when unset, so a
            ' stored number must match a ViewModes value to be meaningful.
            Return GetValueInteger(8110795, 0)
        End Get
        Set(ByVal value As Entities.Levam.VehicleDetail.ViewModes)
            SetValueInteger(8110795, value)
        End Set
    End Property

End Class

End Namespace
