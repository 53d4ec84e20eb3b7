' Carries a user's identity, branch hierarchy, language, currency and stock display settings to
' service clients. The converting constructor copies every scalar field from the ERP-side user
' settings. It builds a nested StockSettings through that type's own converting constructor, which
' in turn converts each stock. The parameterless constructors serve deserialization and leave the
' nested object unset.
Imports System.Runtime.Serialization

Namespace Entities.WS

  <DataContract(Name:="UserSettings")>
  Public Class UserSettings
#Region " Properties "
    ''' <summary>
    ''' The default of -1 marks an instance not filled from a source. The converting constructor
    ''' always overwrites it.
    ''' </summary>
    <DataMember()>
    Public Property ID As Integer = -1

    <DataMember()>
    Public Property HeadquatersID As Integer
    <DataMember()>
    Public Property ParentID As Integer
    <DataMember()>
    Public Property ParentBranchID As Integer
    <DataMember()>
    Public Property BranchID As Integer
    <DataMember()>
    Public Property FirstName As String
    <DataMember()>
    Public Property LastName As String
    <DataMember()>
    Public Property CompanyName As String
    <DataMember()>
    Public Property PreferredLanguage As NSCore.Culture.Languages = NSCore.Culture.Languages._NA

    <DataMember()>
    Public Property CurrencyID As Integer
    <DataMember()>
    Public Property CurrencyCode As String
    <DataMember()>
    Public Property CurrencyFormatMask As String
    <DataMember()>
    Public Property CurrencyExchangeRate As Double
    <DataMember()>
    Public Property DefaultCurrencyID As Integer
    <DataMember()>
    Public Property DefaultCurrencyCode As String
    <DataMember()>
    Public Property DefaultCurrencyFormatMask As String

    <DataMember()>
    Public Property StockSettings As StockSettings

#End Region

    ''' <summary>
    ''' StockSettings stays Nothing here, unlike in the converting constructor, which always creates
    ''' one.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' The source is dereferenced without a check, so it must not be Nothing.
    ''' </summary>
    Sub New(userSettings As Ixleza.ERP.Entities.UserSettings)
      ID = userSettings.ID
      HeadquatersID = userSettings.HeadquatersID
      ParentID = userSettings.ParentID
      ParentBranchID = userSettings.ParentBranchID
      BranchID = userSettings.BranchID
      FirstName = userSettings.FirstName
      LastName = userSettings.LastName
      CompanyName = userSettings.CompanyName
      PreferredLanguage = userSettings.PreferredLanguage
      CurrencyID = userSettings.CurrencyID
      CurrencyCode = userSettings.CurrencyCode
      CurrencyFormatMask = userSettings.CurrencyFormatMask
      CurrencyExchangeRate = userSettings.CurrencyExchangeRate
      DefaultCurrencyID = userSettings.DefaultCurrencyID
      DefaultCurrencyCode = userSettings.DefaultCurrencyCode
      DefaultCurrencyFormatMask = userSettings.DefaultCurrencyFormatMask
      ' A StockSettings is created even when the source's is Nothing. In that case it holds zeros
      ' and False, and its Stocks stays Nothing.
      StockSettings = New StockSettings(userSettings.StockSettings)
    End Sub

  End Class

  <DataContract(Name:="StockSettings")>
  Public Class StockSettings
    <DataMember()>
    Public Property MainStockID As Integer
    <DataMember()>
    Public Property ViewDistributionStocks As Boolean
    <DataMember()>
    Public Property ShowDeliveryTimes As Boolean
    <DataMember()>
    Public Property OnStockAmountViewLimit As Double
    <DataMember()>
    Public Property ShowCustomersBranchStocksOnly As Boolean
    <DataMember()>
    Public Property Stocks As List(Of Stock)

    ''' <summary>
    ''' Only this constructor starts Stocks as an empty list. The converting constructor given
    ''' Nothing leaves it Nothing.
    ''' </summary>
    Sub New()
      Stocks = New List(Of Stock)
    End Sub

    Sub New(stockSettings As Ixleza.ERP.Entities.StockSettings)
      If stockSettings IsNot Nothing Then
        MainStockID = stockSettings.MainStockID
        ViewDistributionStocks = stockSettings.ViewDistributionStocks
        ShowDeliveryTimes = stockSettings.ShowDeliveryTimes
        OnStockAmountViewLimit = stockSettings.OnStockAmountViewLimit
        ShowCustomersBranchStocksOnly = stockSettings.ShowCustomersBranchStocksOnly
        ' Each source stock is passed to a Stock constructor, producing a new list. The source
        ' Stocks must be non-null.
        Stocks = stockSettings.Stocks.Select(Function(x) New Stock(x)).ToList
      End If
    End Sub
  End Class
End Namespace
