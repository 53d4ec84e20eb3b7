' Describes a routing stop, identified by Id and located either by coordinates or by a free-text
' address, with an optional time window. It turns that location into one string and uses the
' coordinates when both are present.
Imports System.Globalization

Namespace Logistics.VehicleRouting
Public Class Target

#Region "Properties"
    Public Property Id As Long
    Public Property Lat As Nullable(Of Double)
    Public Property Lng As Nullable(Of Double)
    Public Property Address As String

    Public Property TimeWindow As TimeWindow

    Public Property Name As String

    Public ReadOnly Property LocationForGoogle As String
        Get
            ' If either coordinate is missing, Address is returned instead, and it is Nothing when
            ' no constructor or setter supplied one.
            If Lat Is Nothing Or Lng Is Nothing Then
                Return Address
            End If
            ' The invariant culture keeps a decimal point, so the decimal separator can't collide
            ' with the comma between the two values: 50.5 and 14.25 give "50.5,14.25".
            Return Lat.Value.ToString(CultureInfo.InvariantCulture) & "," & Lng.Value.ToString(CultureInfo.InvariantCulture)
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves TimeWindow as Nothing, while the constructors without a window parameter create an
    ''' unset TimeWindow.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(id As Long, lat As Double, lng As Double)
        Me.Id = id
        Me.Lat = lat
        Me.Lng = lng
        TimeWindow = New TimeWindow
    End Sub

    Public Sub New(id As Long, address As String)
        Me.Id = id
        Me.Address = address
        TimeWindow = New TimeWindow
    End Sub

    Public Sub New(id As Long, lat As Double, lng As Double, address As String)
        Me.Id = id
        Me.Lat = lat
        Me.Lng = lng
        Me.Address = address
        TimeWindow = New TimeWindow
    End Sub

    Public Sub New(id As Long, lat As Double, lng As Double, timeWindow As TimeWindow)
        Me.Id = id
        Me.Lat = lat
        Me.Lng = lng
        Me.TimeWindow = timeWindow
    End Sub

    Public Sub New(id As Long, address As String, timeWindow As TimeWindow)
        Me.Id = id
        Me.Address = address
        Me.TimeWindow = timeWindow
    End Sub

    Public Sub New(id As Long, lat As Double, lng As Double, address As String, timeWindow As TimeWindow)
        Me.Id = id
        Me.Lat = lat
        Me.Lng = lng
        Me.Address = address
        Me.TimeWindow = timeWindow
    End Sub

#End Region

End Class
End Namespace
