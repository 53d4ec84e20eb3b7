' Carries a catalog item's ID, OE and manufacturer name across the web service contract, copied
' field by field from the matching entity in Entities.
Imports System.Runtime.Serialization

Namespace Entities.WS

    <DataContract(Name:="CatalogDorvoniaItem")>
    Public Class CatalogDorvoniaItem

        <DataMember()> Public Property ID() As Integer

        <DataMember()> Public Property OE() As String
        <DataMember()> Public Property ManufacturerName() As String

        Sub New()

        End Sub

        Sub New(ByVal catalogDorvoniaItem As Entities.CatalogDorvoniaItem)
            ' A Nothing source leaves every property at its default: ID 0 and both strings
            ' Nothing.
            If Not catalogDorvoniaItem Is Nothing Then
                Me.ID = catalogDorvoniaItem.ID
                Me.OE = catalogDorvoniaItem.OE
                Me.ManufacturerName = catalogDorvoniaItem.ManufacturerName
            End If
        End Sub

    End Class

End Namespace
