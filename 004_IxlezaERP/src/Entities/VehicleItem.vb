' Describes one vehicle through its manufacturer, model and engine, each with an ID and a name. It
' also holds the engine code, power figures, and production date ranges for the model and the
' engine. Both constructors assign every argument unchanged, with no checks or conversions. They
' differ only in the construction group: the shorter one sets its ID to -1 and leaves its name
' Nothing, while the longer one takes both.
Namespace Entities
Public Class VehicleItem
    Public Sub New(type As Types, manufacturerID As Integer, manufacturer As String, modelID As Integer, model As String, engineCode As String, engineID As Integer, engine As String, powerKW As Integer, powerHP As Integer, modelManufacturedFrom As Date, modelManufacturedTo As Date, engineManufacturedFrom As Date, engineManufacturedTo As Date)
        Me.Type = type
        Me.ManufacturerID = manufacturerID
        Me.Manufacturer = manufacturer
        Me.ModelID = modelID
        Me.Model = model
        Me.EngineCode = engineCode
        Me.EngineID = engineID
        Me.Engine = engine
        ' Power is stored in both units exactly as passed, and neither value is computed from the
        ' other.
        Me.PowerKW = powerKW
        Me.PowerHP = powerHP
        ' The model and engine ranges are kept separately, and the order of their From and To
        ' dates is not checked.
        Me.ModelManufacturedFrom = modelManufacturedFrom
        Me.ModelManufacturedTo = modelManufacturedTo
        Me.EngineManufacturedFrom = engineManufacturedFrom
        Me.EngineManufacturedTo = engineManufacturedTo
        Me.ConstructionGroupID = -1
    End Sub
    Public Sub New(type As Types, manufacturerID As Integer, manufacturer As String, modelID As Integer, model As String, engineCode As String, engineID As Integer, engine As String, powerKW As Integer, powerHP As Integer, modelManufacturedFrom As Date, modelManufacturedTo As Date, engineManufacturedFrom As Date, engineManufacturedTo As Date, constructionGroupID As Integer, constructionGroup As String)
        Me.Type = type
        Me.ManufacturerID = manufacturerID
        Me.Manufacturer = manufacturer
        Me.ModelID = modelID
        Me.Model = model
        Me.EngineCode = engineCode
        Me.EngineID = engineID
        Me.Engine = engine
        Me.PowerKW = powerKW
        Me.PowerHP = powerHP
        Me.ModelManufacturedFrom = modelManufacturedFrom
        Me.ModelManufacturedTo = modelManufacturedTo
        Me.EngineManufacturedFrom = engineManufacturedFrom
        Me.EngineManufacturedTo = engineManufacturedTo
        Me.ConstructionGroupID = constructionGroupID
        Me.ConstructionGroup = constructionGroup
    End Sub
    ''' <summary>
    ''' A Types value that is never assigned is 0, which is none of these members, while _NA is -1.
    ''' </summary>
    Public Enum Types
        _NA = -1
        Personal = 1
        Truck = 2
    End Enum
    Property Type As Types
    Property ManufacturerID As Integer
    Property Manufacturer As String
    Property ModelID As Integer
    Property Model As String
    Property EngineCode As String
    Property EngineID As Integer
    Property Engine As String
    Property PowerKW As Integer
    Property PowerHP As Integer
    Property ModelManufacturedFrom As Date
    Property ModelManufacturedTo As Date
    Property EngineManufacturedFrom As Date
    Property EngineManufacturedTo As Date
    Property ConstructionGroupID As Integer
    Property ConstructionGroup As String
End Class
End Namespace
