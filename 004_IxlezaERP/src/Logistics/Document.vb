' Holds one logistics document attached to a route stop as a DataContractSerializer data contract.
' It carries the document's movement, delivery and payment kinds, pricing, confirmation state and
' an optional item list. Values come in through one of the two full constructors or through the
' serializer, and nothing here computes or checks them. Each enum has a separate text property
' that the caller fills in independently. Items are DocumentItem objects, and each of them may
' carry its own DocumentItemConfirmation.
Imports System.Runtime.Serialization


Namespace Logistics
<DataContract>
Public Class Document

    ''' <summary>
    ''' EmitDefaultValue:=False on this and most members leaves a zero, Nothing or default value out
    ''' of the serialized output, so a receiver cannot tell an unset ID from an explicit 0.
    ''' </summary>
    <DataMember(EmitDefaultValue:=False)>
    Public Property RouteTargetID As Integer

    <DataMember(EmitDefaultValue:=False)>
    Public Property RouteItemID As Integer

    <DataMember(EmitDefaultValue:=False)>
    Public Property ID As Integer

    <DataMember(EmitDefaultValue:=False)>
    Public Property DocID As Integer

    ''' <summary>
    ''' Unlike the other members, the three enum properties have a plain DataMember, so they are
    ''' written even at their default value; a document built with New() therefore serializes with
    ''' only these three members present.
    ''' </summary>
    <DataMember>
    Public Property LogisticMovementType As Ixleza.ElvaLia.Logistics.LogisticMovementType

    <DataMember(EmitDefaultValue:=False)>
    Public Property LogisticMovementTypeText As String

    <DataMember>
    Public Property DocumentOfDelivery As NSCore.Logistics.DocumentOfDelivery

    <DataMember(EmitDefaultValue:=False)>
    Public Property DocumentOfDeliveryText As String

    <DataMember>
    Public Property PaymentMethod As Ixleza.ElvaLia.Culture.PaymentMethods

    <DataMember(EmitDefaultValue:=False)>
    Public Property PaymentMethodText As String

    <DataMember(EmitDefaultValue:=False)>
    Public Property DocNumber As String

    ''' <summary>
    ''' Price and Cost are Double, and a value of exactly 0.0 is omitted from output like any other
    ''' default.
    ''' </summary>
    <DataMember(EmitDefaultValue:=False)>
    Public Property Price As Double

    <DataMember(EmitDefaultValue:=False)>
    Public Property Cost As Double

    <DataMember(EmitDefaultValue:=False)>
    Public Property CurrencyID As Integer

    <DataMember(EmitDefaultValue:=False)>
    Public Property CurrencyCode As String

    <DataMember(EmitDefaultValue:=False)>
    Public Property ConfirmationID As Integer

    <DataMember(EmitDefaultValue:=False)>
    Public Property ConfirmationType As Integer

    <DataMember(EmitDefaultValue:=False)>
    Public Property ConfirmationStatus As Integer

    <DataMember(EmitDefaultValue:=False)>
    Public Property ConfirmationNote As String

    ''' <summary>
    ''' For a Date the default is Date.MinValue (1 January of year 1), so a document whose
    ''' confirmation date was never set sends no ConfirmationDate at all.
    ''' </summary>
    <DataMember(EmitDefaultValue:=False)>
    Public Property ConfirmationDate As Date

    <DataMember(EmitDefaultValue:=False)>
    Public Property ConfirmationSolution As String

    <DataMember(EmitDefaultValue:=False)>
    Public Property Note As String





    ''' <summary>
    ''' Only a Nothing list is omitted; an empty list still serializes as an empty collection. The
    ''' second constructor leaves this Nothing.
    ''' </summary>
    <DataMember(EmitDefaultValue:=False)>
    Public Property Items As List(Of DocumentItem)

    ''' <summary>
    ''' Copies every argument straight onto its property with no validation; the list reference is
    ''' stored as given, so later changes to the caller's list show up here.
    ''' </summary>
    Sub New(routeTargetID As Integer, routeItemID As Integer, id As Integer, docID As Integer,
            logisticMovementType As Ixleza.ElvaLia.Logistics.LogisticMovementType,
            logisticMovementTypeText As String,
            documentOfDelivery As Ixleza.ElvaLia.Logistics.DocumentOfDelivery,
            documentOfDeliverytext As String,
            paymentMethod As Ixleza.ElvaLia.Culture.PaymentMethods,
            paymentMethodText As String,
            docNumber As String,
            price As Double, cost As Double, currencyID As Integer,
            currencyCode As String,
            confirmationID As Integer, confirmationType As Integer,
            confirmationStatus As Integer, confirmationNote As String,
            confirmationDate As Date,
            confirmationSolution As String,
            note As String,
            items As List(Of DocumentItem))

        Me.RouteTargetID = routeTargetID
        Me.RouteItemID = routeItemID
        Me.ID = id
        Me.DocID = docID
        Me.LogisticMovementType = logisticMovementType
        Me.LogisticMovementTypeText = logisticMovementTypeText
        Me.DocumentOfDelivery = documentOfDelivery
        Me.DocumentOfDeliveryText = documentOfDeliverytext
        Me.PaymentMethod = paymentMethod
        Me.PaymentMethodText = paymentMethodText
        Me.DocNumber = docNumber
        Me.Price = price
        Me.Cost = cost
        Me.CurrencyID = currencyID
        Me.CurrencyCode = currencyCode
        Me.ConfirmationID = confirmationID
        Me.ConfirmationType = confirmationType
        Me.ConfirmationStatus = confirmationStatus
        Me.ConfirmationNote = confirmationNote
        Me.ConfirmationDate = confirmationDate
        Me.ConfirmationSolution = confirmationSolution
        Me.Note = note
        Me.Items = items
    End Sub

    ''' <summary>
    ''' Same as the first constructor but without items, so Items stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Sub New(routeTargetID As Integer, routeItemID As Integer, id As Integer, docID As Integer,
            logisticMovementType As Ixleza.ElvaLia.Logistics.LogisticMovementType,
            logisticMovementTypeText As String,
            documentOfDelivery As Ixleza.ElvaLia.Logistics.DocumentOfDelivery,
            documentOfDeliverytext As String,
            paymentMethod As Ixleza.ElvaLia.Culture.PaymentMethods,
            paymentMethodText As String,
            docNumber As String,
            price As Double, cost As Double, currencyID As Integer,
            currencyCode As String,
            confirmationID As Integer, confirmationType As Integer,
            ConfirmationStatus As Integer, confirmationNote As String,
            confirmationDate As Date,
            confirmationSolution As String,
            note As String)

        Me.RouteTargetID = routeTargetID
        Me.RouteItemID = routeItemID
        Me.ID = id
        Me.DocID = docID
        Me.LogisticMovementType = logisticMovementType
        Me.LogisticMovementTypeText = logisticMovementTypeText
        Me.DocumentOfDelivery = documentOfDelivery
        Me.DocumentOfDeliveryText = documentOfDeliverytext
        Me.PaymentMethod = paymentMethod
        Me.PaymentMethodText = paymentMethodText
        Me.DocNumber = docNumber
        Me.Price = price
        Me.Cost = cost
        Me.CurrencyID = currencyID
        Me.CurrencyCode = currencyCode
        Me.ConfirmationID = confirmationID
        Me.ConfirmationType = confirmationType
        ' The parameter ConfirmationStatus shadows the property of the same name (VB ignores
        ' case), so the right side reads the argument and Me. is what reaches the property.
        Me.ConfirmationStatus = ConfirmationStatus
        Me.ConfirmationNote = confirmationNote
        Me.ConfirmationDate = confirmationDate
        Me.ConfirmationSolution = confirmationSolution
        Me.Note = note
    End Sub

    ''' <summary>
    ''' Leaves every property at its type default, which is the state the serializer omits for all
    ''' but the enum members.
    ''' </summary>
    Sub New()
    End Sub

End Class
End Namespace
