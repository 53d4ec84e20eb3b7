' Settings objects for catalogs, stocks and the basket, marked serializable so they can be stored
' or passed around. They carry data only and have no behaviour beyond construction.
Imports System.Runtime.Serialization



Namespace Entities
    <Serializable>
    Public Class Catalogs

        ''' <summary>
        ''' Each catalog property starts with a new default settings instance, so a freshly built
        ''' Catalogs has none of them set to Nothing.
        ''' </summary>
        Public Property TecDoc As New TecDoc.Settings()

        Public Property Laximo As New Laximo.Settings()

        Public Property Levam As New Levam.Settings()

        Public Property Aci As New ACI.Settings()

        Public Property Truck As New Truck.Settings()

        Public Property Motorcycles As New Motorcycles.Settings()

        Public Property UniversalParts As New UniversalParts.Settings()

        Public Property Sale As New Sale.Settings

        Public Property ServiceData As New ServiceData.Settings
    End Class

    <Serializable>
    <DataContract>
    Public Class StockSettings

        <DataMember>
        Public Property MainStockID As Integer
        <DataMember>
        Public Property ViewDistributionStocks As Boolean
        <DataMember>
        Public Property ShowDeliveryTimes As Boolean
        <DataMember>
        Public Property OnStockAmountViewLimit As Double
        <DataMember>
        Public Property ShowCustomersBranchStocksOnly As Boolean
        ''' <summary>
        ''' Without DataMember, this property and the next are left out when the class goes through
        ''' a data contract serializer, though Serializable still lets binary serialization include
        ''' them.
        ''' </summary>
        Public Property ShowStocksWithZeroAmount As Boolean
        Public Property ShowProductsOnOtherStocksAsAvailableForDeliveryInBasket As Boolean
        <DataMember>
        Public Property Stocks As New List(Of Stock)

    End Class

    <Serializable>
    <DataContract>
    Public Class Stock
        ''' <summary>
        ''' This is the only constructor; it copies each argument into the matching property without
        ''' checks.
        ''' </summary>
        Public Sub New(id As Integer, branchID As Integer, isMain As Boolean, name As String, shortName As String, tooltip As String, fictiveState As Double, isDistributive As Boolean)
            Me.ID = id
            Me.BranchID = branchID
            Me.IsMain = isMain
            Me.Name = name
            Me.ShortName = shortName
            Me.Tooltip = tooltip
            Me.FictiveState = fictiveState
            Me.IsDistributive = isDistributive
        End Sub

        <DataMember>
        Public Property ID As Integer
        <DataMember>
        Public Property BranchID As Integer
        <DataMember>
        Public Property IsMain As Boolean
        <DataMember>
        Public Property Name As String
        <DataMember>
        Public Property ShortName As String
        <DataMember>
        Public Property Tooltip As String
        <DataMember>
        Public Property FictiveState As Double
        <DataMember>
        Public Property IsDistributive As Boolean
    End Class

    <Serializable>
    Public Class BasketSettings
        ''' <summary>
        ''' Keeps the given list reference rather than a copy, so later changes by the caller show
        ''' here, and Nothing is stored as is.
        ''' </summary>
        Sub New(confirmedConditionalItemsIds As List(Of Integer))
            Me.ConfirmedConditionalItemsIds = confirmedConditionalItemsIds
        End Sub

        Public Property ConfirmedConditionalItemsIds As List(Of Integer)
    End Class

End Namespace
