' Records one past search as plain properties: its name, text, search type and subtype, and date.
' It can also record the vehicle manufacturer, model and engine the search was tied to. Both
' constructors copy their arguments without checks.
Namespace Entities
Public Class SearchHistoryItem
    Public Sub New(name As String, text As String, type As Search.SearchTypes, subType As Search.SearchByNumberTypes, vehicleType As Entities.VehicleItem.Types, vehicleManufacturerID As Integer, vehicleManufacturerName As String, vehicleModelID As Integer, vehicleModelName As String, vehicleEngineID As Integer, vehicleEngineName As String, [date] As Date)
        Me.Name = name
        Me.Text = text
        Me.Type = type
        Me.SubType = subType
        Me.VehicleType = vehicleType
        Me.VehicleManufacturerID = vehicleManufacturerID
        Me.VehicleManufacturerName = vehicleManufacturerName
        Me.VehicleModelID = vehicleModelID
        Me.VehicleModelName = vehicleModelName
        Me.VehicleEngineID = vehicleEngineID
        Me.VehicleEngineName = vehicleEngineName
        Me.Date = [date]
    End Sub
    ''' <summary>
    ''' Leaves the vehicle properties at their defaults: IDs are 0, names are Nothing, and
    ''' VehicleType is 0, which matches no named VehicleItem.Types member.
    ''' </summary>
    Public Sub New(name As String, text As String, type As Search.SearchTypes, subType As Search.SearchByNumberTypes, [date] As Date)
        Me.Name = name
        Me.Text = text
        Me.Type = type
        Me.SubType = subType
        Me.Date = [date]
    End Sub
    Property Name As String
    Property Text As String
    Property Type As Search.SearchTypes
    Property SubType As Search.SearchByNumberTypes
    Property VehicleType As VehicleItem.Types
    Property VehicleManufacturerID As Integer
    Property VehicleManufacturerName As String
    Property VehicleModelID As Integer
    Property VehicleModelName As String
    Property VehicleEngineID As Integer
    Property VehicleEngineName As String
    ''' <summary>
    ''' The brackets are needed because Date is a Visual Basic keyword.
    ''' </summary>
    Property [Date] As Date
End Class
End Namespace
