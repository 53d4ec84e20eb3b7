' Carries a warehouse stock record over a data contract named Stock, built either empty or by
' copying eight fields from the ERP Stock entity. Every property is a DataMember, so all eight
' travel with the contract.
Imports System.Runtime.Serialization

Namespace Entities.WS
    <DataContract(Name:="Stock")>
    Public Class Stock

#Region "Constructors"

        Public Sub New()

        End Sub

        Public Sub New(ByVal stockItem As Ixleza.ERP.Entities.Stock)
            ' A Nothing argument is tolerated and leaves every property at its default (zero,
            ' False or Nothing), so the result matches the parameterless constructor.
            If stockItem IsNot Nothing Then
                ID = stockItem.ID
                BranchID = stockItem.BranchID
                IsMain = stockItem.IsMain
                Name = stockItem.Name
                ShortName = stockItem.ShortName
                Tooltip = stockItem.Tooltip
                FictiveState = stockItem.FictiveState
                IsDistributive = stockItem.IsDistributive
            End If
        End Sub

#End Region

#Region "Properties"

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

#End Region

    End Class
End Namespace
