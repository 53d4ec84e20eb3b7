' Describes one vehicle application as a flat, serializable record: manufacturer, model and
' engine, each as an ID plus a name, the construction type, the production date range, power in
' both kW and HP, and the vehicle type. The only constructor sets every property from its
' positional arguments. Declaring it removes the default parameterless constructor, so callers
' must supply all twelve values at once.
Namespace Entities.TecDoc
<Serializable()> Public Class ApplicationItem
    Public Property ManufacturerID As Int64
    Public Property ManufacturerName As String
    Public Property ModelID As Int64
    Public Property ModelName As String
    Public Property EngineID As Int64
    Public Property EngineName As String
    Public Property ConstructionType As String
    Public Property ManufacturedFrom As Date
    Public Property ManufacturedTo As Date
    Public Property PowerKW As Integer
    Public Property PowerHP As Integer
    Public Property VehicleType As String

    ''' <summary>
    ''' Values are stored exactly as given. Nothing relates ManufacturedFrom to ManufacturedTo or
    ''' PowerKW to PowerHP.
    ''' </summary>
    Public Sub New(manufacturerID As Int64, manufacturerName As String, modelID As Int64, modelName As String, engineID As Int64, engineName As String, constructionType As String, manufacturedFrom As Date, manufacturedTo As Date, powerKW As Integer, powerHP As Integer, vehicleType As String)
        Me.ManufacturerID = manufacturerID
        Me.ManufacturerName = manufacturerName
        Me.ModelID = modelID
        Me.ModelName = modelName
        Me.EngineID = engineID
        Me.EngineName = engineName
        Me.ConstructionType = constructionType
        Me.ManufacturedFrom = manufacturedFrom
        Me.ManufacturedTo = manufacturedTo
        Me.PowerKW = powerKW
        Me.PowerHP = powerHP
        Me.VehicleType = vehicleType
    End Sub
End Class
End Namespace
