Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="LicenseSettings")>
  Public Class LicenseSettings
    Enum ConnectorTypes As Integer
      Ixleza = 1
      InterTeam = 2
      TronRetail = 3
      AutoPartner = 4
    End Enum

    ''' <summary>
    ''' Druh zakazniku distributora, u kterych se namapuji produkty
    ''' </summary>
    Enum ConnectorWcfApiTypes As Integer

      ''' <summary>
      ''' -1 means no API type. Real types start at 1.
      ''' </summary>
      _NA = -1

      ''' <summary>
      ''' Nektere specifikum v datech zakazniku distributora
      ''' </summary>
      Caffaro = 1

      MasterSport = 2

      AVZ = 3

      AutoPlusBG = 4
    End Enum

    ''' <summary>
    ''' These members have no explicit numbers: Value is 0, ValueN is 1 and XMLConfiguration is 2.
    ''' Reordering them changes these values.
    ''' </summary>
    Enum GlobalSettingsColumns As Integer
      Value
      ValueN
      XMLConfiguration
    End Enum

    ''' <summary>
    ''' The numbers are explicit and have gaps. A new member without a number would get the previous
    ''' number plus one, e.g. 93 after ConnectorWcfApiPassword.
    ''' </summary>
    Enum SettingKeys As Integer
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
    End Enum

    ''' <summary>
    ''' None of these properties has DataMember, so DataContractSerializer writes none of them.
    ''' </summary>
    Public Property LicenceID As Integer


    ''' <summary>
    ''' Typ napovedy pro integraci eshopu do dane varianty interniho softwaru (InterTeam, ...)
    ''' </summary>
    Public Property ConnectorType As ConnectorTypes

    ''' <summary>
    ''' Druh zakazniku distributora, u kterych se namapuji produkty
    ''' </summary>
    Public Property ConnectorWcfApiType As ConnectorWcfApiTypes

    ''' <summary>
    ''' Autorizacni heslo pro pripojeni do naseho Rest asmx apliakce, pressouvame na hash. metodu 
    ''' (password z connection stringu pripojeni)
    ''' </summary>
    Public Property ConnectorWcfApiPassword As String

    ''' <summary>
    ''' Pripojovaci retezec zakaznikovi DB
    ''' </summary>
    Public Property ConnectionString As String

    Public Property Languages As List(Of Language)

    ''' <summary>
    ''' Created inline, so it is never Nothing after either constructor.
    ''' </summary>
    Public Property CrossSettings As New CrossSettings

    Public Property DefaultBranchID As Integer

    Public Property ExternalDbConnectionString As String

    ''' <summary>
    ''' Languages always starts with exactly one default Language, so it is never empty after
    ''' construction.
    ''' </summary>
    Sub New()
      Dim AllowedLanguages As New List(Of Language)
      Dim DefaultLanguage As New Language
      Languages = AllowedLanguages.ToList
      Languages.Add(DefaultLanguage)
    End Sub

    Sub New(licenseSettings As Ixleza.ERP.Entities.LicenseSettings)
      Dim AllowedLanguages As New List(Of Language)
      Dim DefaultLanguage As New Language
      Languages = AllowedLanguages.ToList
      Languages.Add(DefaultLanguage)
    End Sub
  End Class

End Namespace
