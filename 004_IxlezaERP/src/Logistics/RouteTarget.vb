' Describes one route target for DataContract serialization. It carries the route point and target
' IDs, a status, an allowed flag, the point type, partner priority, address, partner, contact
' numbers and attached documents. Each property only reads and writes its own private field. All
' members except PointType use EmitDefaultValue False, so zero, False and Nothing values are left
' out of the serialized output. The three constructors fill everything, everything but the
' documents, or nothing.
Imports System.Runtime.Serialization

Namespace Logistics
<DataContract>
Public Class RouteTarget
#Region " Property "
  ''' <summary>
  ''' DataMember sits on the properties, so serialization reads and writes these fields only through
  ''' them.
  ''' </summary>
  Private _RoutePointID As Integer
  Private _ID As Integer
  Private _Status As Integer
  Private _Allowed As Boolean
  Private _PointType As NSCore.Logistics.PlanPointType
  Private _PartnerPriority As NSCore.Partners.Priorita
  Private _AddressName As String
  Private _AddressStreet As String
  Private _AddressCity As String
  Private _PartnerID As Integer
  Private _ContactPhone As String
  Private _ContactMobile As String
  Private _Documents As List(Of Document)
#End Region

  ''' <summary>
  ''' When RoutePointID is 0 it is not written. A reader then sees 0 after deserializing, so 0 and a
  ''' missing value look the same.
  ''' </summary>
  <DataMember(EmitDefaultValue:=False)> Public Property RoutePointID() As Integer
    Get
      Return Me._RoutePointID
    End Get
    Set(ByVal value As Integer)
      Me._RoutePointID = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property ID() As Integer
    Get
      Return Me._ID
    End Get
    Set(ByVal value As Integer)
      Me._ID = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property Status() As Integer
    Get
      Return Me._Status
    End Get
    Set(ByVal value As Integer)
      Me._Status = value
    End Set
  End Property

  ''' <summary>
  ''' A False Allowed is omitted, and deserializing restores False.
  ''' </summary>
  <DataMember(EmitDefaultValue:=False)> Public Property Allowed() As Boolean
    Get
      Return Me._Allowed
    End Get
    Set(ByVal value As Boolean)
      Me._Allowed = value
    End Set
  End Property

  ''' <summary>
  ''' PointType is the only member without EmitDefaultValue False, so it is written even at its
  ''' enum's zero value.
  ''' </summary>
  <DataMember()> Public Property PointType() As NSCore.Logistics.PlanPointType
    Get
      Return Me._PointType
    End Get
    Set(ByVal value As NSCore.Logistics.PlanPointType)
      Me._PointType = value
    End Set
  End Property

  ''' <summary>
  ''' A priority equal to the enum's zero value is left out of the output.
  ''' </summary>
  <DataMember(EmitDefaultValue:=False)> Public Property PartnerPriority() As NSCore.Partners.Priorita
    Get
      Return Me._PartnerPriority
    End Get
    Set(ByVal value As NSCore.Partners.Priorita)
      Me._PartnerPriority = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property AddressName() As String
    Get
      Return Me._AddressName
    End Get
    Set(ByVal value As String)
      Me._AddressName = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property AddressStreet() As String
    Get
      Return Me._AddressStreet
    End Get
    Set(ByVal value As String)
      Me._AddressStreet = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property AddressCity() As String
    Get
      Return Me._AddressCity
    End Get
    Set(ByVal value As String)
      Me._AddressCity = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property PartnerID() As Integer
    Get
      Return Me._PartnerID
    End Get
    Set(ByVal value As Integer)
      Me._PartnerID = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property ContactPhone() As String
    Get
      Return Me._ContactPhone
    End Get
    Set(ByVal value As String)
      Me._ContactPhone = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property ContactMobile() As String
    Get
      Return Me._ContactMobile
    End Get
    Set(ByVal value As String)
      Me._ContactMobile = value
    End Set
  End Property

  ''' <summary>
  ''' Nothing is omitted, but an empty list is not a default value and is written.
  ''' </summary>
  <DataMember(EmitDefaultValue:=False)> Public Property Documents() As List(Of Document)
    Get
      Return Me._Documents
    End Get
    Set(ByVal value As List(Of Document))
      Me._Documents = value
    End Set
  End Property

  ''' <summary>
  ''' The documents list is stored by reference, so later changes the caller makes to that list show
  ''' up in this target.
  ''' </summary>
  Public Sub New(ByVal routePointID As Integer, ByVal id As Integer, ByVal status As Integer, ByVal allowed As Boolean, ByVal pointType As NSCore.Logistics.PlanPointType, ByVal partnerPriority As NSCore.Partners.Priorita, ByVal addressName As String, ByVal addressStreet As String, ByVal addressCity As String, ByVal partnerID As Integer, ByVal contactPhone As String, ByVal contactMobile As String, ByVal documents As List(Of Document))
    Me.RoutePointID = routePointID
    Me.ID = id
    Me.Status = status
    Me.Allowed = allowed
    Me.PointType = pointType
    Me.PartnerPriority = partnerPriority
    Me.AddressName = addressName
    Me.AddressStreet = addressStreet
    Me.AddressCity = addressCity
    Me.PartnerID = partnerID
    Me.ContactPhone = contactPhone
    Me.ContactMobile = contactMobile
    Me.Documents = documents
  End Sub

  ''' <summary>
  ''' Documents stays Nothing here, so it is left out when the target is serialized.
  ''' </summary>
  Public Sub New(ByVal routePointID As Integer, ByVal id As Integer, ByVal status As Integer, ByVal allowed As Boolean, ByVal pointType As NSCore.Logistics.PlanPointType, ByVal partnerPriority As NSCore.Partners.Priorita, ByVal addressName As String, ByVal addressStreet As String, ByVal addressCity As String, ByVal partnerID As Integer, ByVal contactPhone As String, ByVal contactMobile As String)
    Me.RoutePointID = routePointID
    Me.ID = id
    Me.Status = status
    Me.Allowed = allowed
    Me.PointType = pointType
    Me.PartnerPriority = partnerPriority
    Me.AddressName = addressName
    Me.AddressStreet = addressStreet
    Me.AddressCity = addressCity
    Me.PartnerID = partnerID
    Me.ContactPhone = contactPhone
    Me.ContactMobile = contactMobile
  End Sub

  ''' <summary>
  ''' Leaves every field at its default until the properties are set one by one.
  ''' </summary>
  Public Sub New()
  End Sub
End Class
End Namespace
