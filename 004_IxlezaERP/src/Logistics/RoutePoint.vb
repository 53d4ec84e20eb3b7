Imports System.Runtime.Serialization

Namespace Logistics
''' <summary>
''' Every member has EmitDefaultValue False. A zero ID, 0.0 coordinates, DateTime.MinValue and
''' Nothing values are left out of the output and read back as the same defaults.
''' </summary>
<DataContract> Public Class RoutePoint
#Region "Private Properties"
  Private _DriveOrderID As Integer
  Private _ID As Integer
  Private _Latitude As Double
  Private _Longitude As Double
  ''' <summary>
  ''' Both date fields start at DateTime.MinValue, because no constructor sets them; only their
  ''' setters give them a value.
  ''' </summary>
  Private _ArrivalDateTime As DateTime
  Private _DepartureDateTime As DateTime
  Private _DelayOnPoint As Integer
  Private _SortGroupID As Integer
  ''' <summary>
  ''' Holds a reference to a list, not a copy, so whoever builds or reads this point can change its
  ''' contents.
  ''' </summary>
  Private _RouteTargets As List(Of RouteTarget)
  ''' <summary>
  ''' Polylines, Distance and Duration are never set by any constructor, so they stay Nothing, 0 and
  ''' 0 until their setters run.
  ''' </summary>
  Private _Polylines As String
  Private _Distance As Integer
  Private _Duration As Integer
#End Region

  ''' <summary>
  ''' DataContractSerializer runs no constructor when it reads this class back. It fills each member
  ''' through its property setter, so a member missing from the input keeps its zeroed field value.
  ''' </summary>
  <DataMember(EmitDefaultValue:=False)> Public Property DriveOrderID() As Integer
    Get
      Return Me._DriveOrderID
    End Get
    Set(ByVal value As Integer)
      Me._DriveOrderID = value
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

  ''' <summary>
  ''' No setter checks its range, so any Double is stored as given. That includes values outside
  ''' normal coordinate bounds and NaN.
  ''' </summary>
  <DataMember(EmitDefaultValue:=False)> Public Property Latitude() As Double
    Get
      Return Me._Latitude
    End Get
    Set(ByVal value As Double)
      Me._Latitude = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property Longitude() As Double
    Get
      Return Me._Longitude
    End Get
    Set(ByVal value As Double)
      Me._Longitude = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property ArrivalDateTime() As DateTime
    Get
      Return Me._ArrivalDateTime
    End Get
    Set(ByVal value As DateTime)
      Me._ArrivalDateTime = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property DepartureDateTime() As DateTime
    Get
      Return Me._DepartureDateTime
    End Get
    Set(ByVal value As DateTime)
      Me._DepartureDateTime = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property DelayOnPoint() As Integer
    Get
      Return Me._DelayOnPoint
    End Get
    Set(ByVal value As Integer)
      Me._DelayOnPoint = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property SortGroupID() As Integer
    Get
      Return Me._SortGroupID
    End Get
    Set(ByVal value As Integer)
      Me._SortGroupID = value
    End Set
  End Property

  ''' <summary>
  ''' The getter hands out the stored list itself. Adding to or removing from the result changes
  ''' this point's targets directly.
  ''' </summary>
  <DataMember(EmitDefaultValue:=False)> Public Property RouteTargets() As List(Of RouteTarget)
    Get
      Return Me._RouteTargets
    End Get
    Set(ByVal value As List(Of RouteTarget))
      Me._RouteTargets = value
    End Set
  End Property


  <DataMember(EmitDefaultValue:=False)> Public Property Polylines() As String
    Get
      Return Me._Polylines
    End Get
    Set(ByVal value As String)
      Me._Polylines = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property Distance() As Integer
    Get
      Return Me._Distance
    End Get
    Set(ByVal value As Integer)
      Me._Distance = value
    End Set
  End Property

  <DataMember(EmitDefaultValue:=False)> Public Property Duration() As Integer
    Get
      Return Me._Duration
    End Get
    Set(ByVal value As Integer)
      Me._Duration = value
    End Set
  End Property

  ''' <summary>
  ''' Keeps the caller's list itself, so later changes to that list show here too.
  ''' </summary>
  Public Sub New(ByVal driveOrderID As Integer, ByVal id As Integer, ByVal latitude As Double, ByVal longitude As Double, ByVal routeTargets As List(Of RouteTarget))
    ' Each constructor assigns through the properties rather than the fields, so any logic later
    ' added to a setter also runs at construction.
    Me.DriveOrderID = driveOrderID
    Me.ID = id
    Me.Latitude = latitude
    Me.Longitude = longitude
    ' If the caller passes Nothing, RouteTargets stays Nothing, just as with the four-argument
    ' constructor.
    Me.RouteTargets = routeTargets
  End Sub

  ''' <summary>
  ''' RouteTargets stays Nothing, so check it before iterating.
  ''' </summary>
  Public Sub New(ByVal driveOrderID As Integer, ByVal id As Integer, ByVal latitude As Double, ByVal longitude As Double)
    ' These four assignments repeat the first four of the five-argument constructor. A change to
    ' one constructor should be made in the other as well.
    Me.DriveOrderID = driveOrderID
    Me.ID = id
    Me.Latitude = latitude
    Me.Longitude = longitude
  End Sub

  ''' <summary>
  ''' Leaves every field at its type default.
  ''' </summary>
  Public Sub New()
  End Sub
End Class
End Namespace
