' Defines the serializable data for route planning. LogisticMainStructure bundles lists of drive
' orders, route points, targets, documents and document items. DriveOrder carries one order's ID,
' confirmation status, device, number, start time, vehicle data and route points. UpdateDriveOrder
' writes an order's header fields back to DOPRAVA_RoutePlan_DriveOrder, stamping the session user
' and the server time. Members marked emitDefaultValue False are left out of the serialized output
' when they hold their type's default. Status and VehicleAvoid carry no such setting and are
' always written.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Errors

Namespace Logistics
    <Runtime.Serialization.DataContract>
    Public Class LogisticMainStructure
        ''' <summary>
        ''' A list left as Nothing is omitted from the output rather than written as null, so a
        ''' reader must treat an absent member as Nothing.
        ''' </summary>
        <Runtime.Serialization.DataMember(emitDefaultValue:=False)> Public Property DriveOrders As List(Of DriveOrder)
        <Runtime.Serialization.DataMember(emitDefaultValue:=False)> Public Property Points As List(Of RoutePoint)
        <Runtime.Serialization.DataMember(emitDefaultValue:=False)> Public Property Targets As List(Of RouteTarget)
        <Runtime.Serialization.DataMember(emitDefaultValue:=False)> Public Property Documents As List(Of Document)
        <Runtime.Serialization.DataMember(emitDefaultValue:=False)> Public Property DocumentItems As List(Of DocumentItem)

        ''' <summary>
        ''' Stores the five lists as given, with no null checks. The parameterless constructor
        ''' leaves all of them Nothing.
        ''' </summary>
        Public Sub New(driveOrders As List(Of DriveOrder), points As List(Of RoutePoint), targets As List(Of RouteTarget), documents As List(Of Document), documentItems As List(Of DocumentItem))
            Me.DriveOrders = driveOrders
            Me.Points = points
            Me.Targets = targets
            Me.Documents = documents
            Me.DocumentItems = documentItems
        End Sub

        Sub New()
        End Sub

    End Class

    <Runtime.Serialization.DataContract>
    Public Class DriveOrder
        Private _ID As Integer
        ''' <summary>
        ''' An ID of 0 is the Integer default, so it is dropped from serialized output. A reader
        ''' then gets 0 back.
        ''' </summary>
        <Runtime.Serialization.DataMember(emitdefaultvalue:=False)> Public Property ID() As Integer
            Get
                Return _ID
            End Get
            Set(value As Integer)
                _ID = value
            End Set
        End Property

        Private _Status As NSCore.General.Confirmation.ConfirmationState
        ''' <summary>
        ''' With no emitDefaultValue setting, Status is written even when it holds the enum's
        ''' default value.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Property Status() As NSCore.General.Confirmation.ConfirmationState
            Get
                Return _Status
            End Get
            Set(value As NSCore.General.Confirmation.ConfirmationState)
                _Status = value
            End Set
        End Property

        Private _DeviceID As Integer
        <Runtime.Serialization.DataMember(emitdefaultvalue:=False)> Public Property DeviceID() As Integer
            Get
                Return _DeviceID
            End Get
            Set(value As Integer)
                _DeviceID = value
            End Set
        End Property

        Private _Number As String
        <Runtime.Serialization.DataMember(emitdefaultvalue:=False)> Public Property Number() As String
            Get
                Return _Number
            End Get
            Set(value As String)
                _Number = value
            End Set
        End Property

        Private _StartDateTime As DateTime

        ''' <summary>
        ''' An unset StartDateTime equals DateTime.MinValue, the default, so it is omitted when
        ''' serializing.
        ''' </summary>
        <Runtime.Serialization.DataMember(emitdefaultvalue:=False)> Public Property StartDateTime() As DateTime
            Get
                Return _StartDateTime
            End Get
            Set(value As DateTime)
                _StartDateTime = value
            End Set
        End Property

        Private _VehicleID As Integer
        <Runtime.Serialization.DataMember(emitdefaultvalue:=False)> Public Property VehicleID() As Integer
            Get
                Return _VehicleID
            End Get
            Set(value As Integer)
                _VehicleID = value
            End Set
        End Property

        Private _VehicleLicensePlate As String
        <Runtime.Serialization.DataMember(emitdefaultvalue:=False)> Public Property VehicleLicensePlate() As String
            Get
                Return _VehicleLicensePlate
            End Get
            Set(value As String)
                _VehicleLicensePlate = value
            End Set
        End Property

        Private _VehicleAvoid As String
        ''' <summary>
        ''' VehicleAvoid is serialized even when Nothing, unlike the vehicle ID and plate above it.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Property VehicleAvoid() As String
            Get
                Return _VehicleAvoid
            End Get
            Set(value As String)
                _VehicleAvoid = value
            End Set
        End Property

        Private _RoutePoints As List(Of RoutePoint)
        <Runtime.Serialization.DataMember(emitdefaultvalue:=False)> Public Property RoutePoints() As List(Of RoutePoint)
            Get
                Return _RoutePoints
            End Get
            Set(value As List(Of RoutePoint))
                _RoutePoints = value
            End Set
        End Property

        ''' <summary>
        ''' Sets the header fields and the route-point list. Vehicle fields and VehicleAvoid keep
        ''' their defaults.
        ''' </summary>
        Sub New(id As Integer, status As NSCore.General.Confirmation.ConfirmationState, deviceID As Integer, number As String, startDateTime As DateTime, routePoints As List(Of RoutePoint))
            Me.ID = id
            Me.Status = status
            Me.DeviceID = deviceID
            Me.Number = number
            Me.StartDateTime = startDateTime
            Me.RoutePoints = routePoints
        End Sub

        ''' <summary>
        ''' The same as the constructor above, but RoutePoints stays Nothing and is then omitted
        ''' from serialization.
        ''' </summary>
        Sub New(id As Integer, status As NSCore.General.Confirmation.ConfirmationState, deviceID As Integer, number As String, startDateTime As DateTime)
            Me.ID = id
            Me.Status = status
            Me.DeviceID = deviceID
            Me.Number = number
            Me.StartDateTime = startDateTime
        End Sub

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Updates the row whose ID matches, setting number, device, vehicle, start time, status ID
        ''' and target count. It also records the current session user and the server's GetDate() as
        ''' the modification time. If no row has that ID, nothing changes and no error is raised.
        ''' </summary>
        Public Shared Sub UpdateDriveOrder(ID As Integer, Number As String, DeviceID As Integer, VehicleID As Integer, StartDate As DateTime, DriveOrderConfirmationID As Integer, NumberOfTargets As Integer)
            Using SC As New SQLCommand
            Try
                ' Only Number goes in as a parameter. The integer values are concatenated into the
                ' statement text, and StartDate is formatted by ToSQLDate.
                SC.CommandText = " 
	UPDATE		DOPRAVA_RoutePlan_DriveOrder 
	SET			Cislo = @Number, 
				IDZarizeni = " & DeviceID & ", 
				IDVozidlo = " & VehicleID & ", 
				StartDT = " & NSCore.SQLClient.Utils.DateTime.ToSQLDate(StartDate) & ", 
				DriveOrderStatus = " & DriveOrderConfirmationID & ", 
				IDUser = " & Session.Info.User.ID & ", 
				ModificationDT = GetDate(), 
				NumberOfTargets = " & NumberOfTargets & " 
	WHERE		ID = " & ID
                ' Nothing is turned into an empty string, so the parameter always carries a value.
                SC.AddParameter("Number", SqlDbType.NVarChar, If(Number, ""))
                SC.ExecuteNonQuery()
            Catch ex As Exception
                ' The exception is logged with the current method and not rethrown, so the caller
                ' cannot tell whether the update succeeded.
                Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            End Try
            End Using
        End Sub

    End Class

End Namespace
