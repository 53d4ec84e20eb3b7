' Holds one licence's configuration: connection strings, connector choices, client layout,
' languages, cross-reference preferences and feature flags. The nested enums name the available
' connectors, the global-settings columns and the numeric keys that identify each setting.
' CrossSettings groups the three cross-data preference flags, and a fresh instance is created with
' every LicenseSettings object, so that property is not Nothing after construction.
Imports System.ComponentModel

Namespace Entities
    Public Class LicenseSettings
        Inherits ExpandableObjectConverter
        Public Property LicenceID As Integer
        Public Property ConnectorType As ConnectorTypes
        Public Property ConnectorWcfApiType As ConnectorWcfApiTypes
        Public Property ConnectorWcfApiPassword As String
        Public Property ConnectionString As String
        Public Property PersistentAuthCookie As Boolean
        Public Property ClientLayout As String = "ClientDefault"
        Public Property Languages As List(Of Language)
        Public Property EnableChildContacts As Boolean
        Public Property CrossSettings As New CrossSettings
        Public Property DefaultBranchID As Integer
        Public Property IsLitePriceCalculationEnabled As Boolean
        Public Property IsSeoPremiumEnabled As Boolean
        Public Property IsPerformanceLogEnabled As Boolean
        Public Property ExternalDbConnectionString As String
        Public Property ConnectionToAnotherDB As String

        ''' <summary>
        ''' The constructor puts one default-constructed Language into Languages, so the list is
        ''' never empty right after construction; assigning Languages later replaces the list, and
        ''' that entry with it.
        ''' </summary>
        Public Sub New()
            Dim m_Lang As New Language
            Me.Languages = New List(Of Language)
            Me.Languages.Add(m_Lang)
        End Sub

        Public Enum ConnectorTypes
            Ixleza = 1
            InterTeam = 2
            TronRetail = 3
            AutoPartner = 4
        End Enum

        Public Enum ConnectorWcfApiTypes
            ''' <summary>
            ''' -1 lies outside the 1 to 6 range used by the named connectors.
            ''' </summary>
            [_NA] = -1
            Caffaro = 1
            MasterSport = 2
            AVZ = 3
            AutoPlusBG = 4
            Rzepka = 5
            AutopolAT = 6
        End Enum

        Public Enum GlobalSettingsColumns
            Value
            ValueN
            XMLConfiguration
        End Enum

        ''' <summary>
        ''' The key numbers are explicit and not contiguous, so each member must keep its number,
        ''' because renumbering changes which setting a key refers to. Keys 28 to 30 match the three
        ''' CrossSettings flags by name.
        ''' </summary>
        Public Enum SettingKeys
            ConnectionString = 1
            ConnectorType = 2
            PersistentAuthCookie = 3
            ClientLayout = 4
            AllowedLanguages = 5
            AreProductCrossImagesPreffered = 28
            AreProductCrossInformationsPreffered = 29
            AreProductCrossAttributesPreffered = 30
            EnableChildContacts = 55
            DefaultBranchID = 65
            IsLitePriceCalculationEnabled = 77
            IsPerformanceLogEnabled = 78
            ExternalDbConnectionString = 85
            LicenseWSAddress = 89
            IsSeoPremiumEnabled = 90
            ConnectorWcfApiType = 91
            ConnectorWcfApiPassword = 92
            ConnectionToAnotherDB = 93
        End Enum
    End Class

    <Serializable>
    Public Class CrossSettings
        Public Property AreCrossImagesPreffered As Boolean
        Public Property AreCrossInformationsPreffered As Boolean
        Public Property AreCrossAttributesPreffered As Boolean

    End Class
End Namespace
