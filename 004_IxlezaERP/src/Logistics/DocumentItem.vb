' Describes one line of a logistics Document: product code, brand and name, quantity, cost,
' minimum order quantity, a group kind and number, and an optional per-line confirmation. It is
' serialized inside Document.Items, and its constructor only copies arguments onto properties.
Imports System.Runtime.Serialization
Imports Ixleza.ElvaLia.Logistics

Namespace Logistics
<DataContract>
Public Class DocumentItem


    <DataMember(EmitDefaultValue:=False)>
    Public Property DocumentID As Integer

    <DataMember(EmitDefaultValue:=False)>
    Public Property ID As Integer

    <DataMember(EmitDefaultValue:=False)>
    Public Property VATDocID As Integer

    <DataMember(EmitDefaultValue:=False)>
    Public Property Quantity As Double

    <DataMember(EmitDefaultValue:=False)>
    Public Property Code As String

    <DataMember(EmitDefaultValue:=False)>
    Public Property BrandName As String

    <DataMember(EmitDefaultValue:=False)>
    Public Property Name As String

    ''' <summary>
    ''' GroupType uses the DocumentOfDelivery enum imported above and, unlike the other members, is
    ''' always emitted, even at its default.
    ''' </summary>
    <DataMember>
    Public Property GroupType As DocumentOfDelivery

    <DataMember(EmitDefaultValue:=False)>
    Public Property GroupNumber As String

    <DataMember(EmitDefaultValue:=False)>
    Public Property Cost As Double

    <DataMember(EmitDefaultValue:=False)>
    Public Property MinimumOrderQty As Double

    ''' <summary>
    ''' Omitted from output when Nothing, which is how both the parameterless constructor and a
    ''' Nothing argument leave it.
    ''' </summary>
    <DataMember(EmitDefaultValue:=False)>
    Public Property Confirmation As DocumentItemConfirmation

    Public Sub New(documentID As Integer, id As Integer, vatDocID As Integer, quantity As Double, code As String, brandName As String, name As String, groupType As DocumentOfDelivery, groupNumber As String, cost As Double, minimumOrderQty As Double, confirmation As DocumentItemConfirmation)
        Me.DocumentID = documentID
        Me.ID = id
        Me.VATDocID = vatDocID
        Me.Quantity = quantity
        Me.Code = code
        Me.BrandName = brandName
        Me.Name = name
        Me.GroupType = groupType
        Me.GroupNumber = groupNumber
        Me.Cost = cost
        Me.MinimumOrderQty = minimumOrderQty
        Me.Confirmation = confirmation
    End Sub

    Public Sub New()

    End Sub

End Class
End Namespace
