' Data-contract record for an engine, holding identity, manufacturer and model, power, fuel,
' production dates, capacity, image URL and motor codes. The constructors set only the ID, or the
' ID with name, type and first country; every other field is assigned afterwards through its
' property.
Imports System.Runtime.Serialization

Namespace Entities.TecDoc
<DataContract()>
Public Class EngineItem

    <DataMember()>
    Public Property ID() As Long

    <DataMember()>
    Public Property ManufacturerID() As Long

    <DataMember()>
    Public Property ModelID() As Long

    <DataMember()>
    Public Property Name() As String

    <DataMember()>
    Public Property Type() As String

    <DataMember()>
    Public Property FirstCountry() As String

    <DataMember()>
    Public Property ManufacturerName() As String

    <DataMember()>
    Public Property ModelName() As String

    <DataMember()>
    Public Property PowerKW() As Integer

    <DataMember()>
    Public Property PowerHP() As Integer

    <DataMember()>
    Public Property FuelType() As String

    <DataMember()>
    Public Property FuelTypeProcess() As String

    <DataMember()>
    Public Property EngineType() As String

    ''' <summary>
    ''' Date is a value type, so when these are not assigned they read as Date.MinValue, not
    ''' Nothing.
    ''' </summary>
    <DataMember()>
    Public Property ManufacturedFrom() As Date

    <DataMember()>
    Public Property ManufacturedTo() As Date

    <DataMember()>
    Public Property ConstructionType() As String

    <DataMember()>
    Public Property ImpulsionType() As String

    <DataMember()>
    Public Property BreakeSystem() As String

    <DataMember()>
    Public Property Ccm() As Integer

    <DataMember()>
    Public Property ImageUrl() As String

    ''' <summary>
    ''' No constructor creates this list, so it stays Nothing until it is assigned, and adding codes
    ''' to a fresh instance throws.
    ''' </summary>
    <DataMember()>
    Public Property MotorCodes As List(Of String)



    ''' <summary>
    ''' Declared explicitly because the other constructors remove the implicit parameterless one.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal id As Long)
        Me.ID = id
    End Sub

    Public Sub New(ByVal id As Long, ByVal name As String, ByVal type As String, ByVal firstCountry As String)
        Me.ID = id
        Me.Name = name
        Me.Type = type
        Me.FirstCountry = firstCountry
    End Sub

End Class
End Namespace
