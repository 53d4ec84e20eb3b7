' Parses a comma-separated route segment into the state of a step-by-step vehicle parts browse,
' which begins with vehicle type and construction group and moves on to manufacturer, model and
' engine. The number of comma-separated pieces alone decides how far the browse has got, which
' fields are filled and which CurrentStep is set. The constructor is the only entry point: it
' passes the value to ParseRouteParams, which writes the properties directly.
Namespace Entities.RouteParams
    Public Class TecDoc

        Public Enum Steps
            [_NA] = -1
            Manufacturer = 1
            Model = 2
            Engine = 3
            Products = 4
        End Enum

        ''' <summary>
        ''' CurrentStep stays _NA unless the piece count is between 3 and 10, so checking it shows
        ''' whether a route was recognised.
        ''' </summary>
        Public Property CurrentStep As Steps = Steps.[_NA]
        Public Property VehicleType As String
        Public Property ConstructionGroupID As String
        Public Property ConstructionGroupName As String
        Public Property TargetIDs As String
        Public Property ManufacturerID As Integer
        Public Property ManufacturerName As String
        Public Property ModelID As Integer
        Public Property ModelName As String
        Public Property EngineID As Integer
        Public Property EngineName As String

        ''' <summary>
        ''' Nothing leaves every property at its default; any other value is converted to String
        ''' before parsing.
        ''' </summary>
        Public Sub New(params As Object)
            If params IsNot Nothing Then
                ParseRouteParams(CType(params, String))
            End If
        End Sub

        ''' <summary>
        ''' Parses route parameters into object's properties.
        ''' </summary>
        ''' <param name="params">Comma-separated string of route parameters.</param>
        Private Sub ParseRouteParams(params As String)
            ' A comma inside any name adds a piece and shifts every index, so the route lands in a
            ' different case or in none. An empty string yields one piece and matches no case.
            Dim paramsList = params.Split(",").ToList
            ' In every case the pieces come in this order: all names first (vehicle type and group
            ' name, then the manufacturer, model and engine names as far as reached), then the
            ' construction group ID, then the target IDs when the count is even, then the numeric
            ' IDs in the same order as the names.
            Select Case paramsList.Count
                Case 3 ' typ automobilu + skupina vozidel + constructionGroupID
                    Me.VehicleType = paramsList(0)
                    Me.ConstructionGroupID = paramsList(2)
                    Me.ConstructionGroupName = paramsList(1)
                    Me.CurrentStep = Steps.Manufacturer
                Case 4 ' typ automobilu + skupina vozidel + constructionGroupID + targetParams
                    Me.VehicleType = paramsList(0)
                    Me.ConstructionGroupID = paramsList(2)
                    Me.ConstructionGroupName = paramsList(1)
                    Me.TargetIDs = paramsList(3)
                    Me.CurrentStep = Steps.Manufacturer
                ' Example: "A,B,C,10,20" has 5 pieces, giving VehicleType A, ConstructionGroupName
                ' B, ManufacturerName C, ConstructionGroupID "10", ManufacturerID 20 and step
                ' Model.
                Case 5 ' typ automobilu + skupina vozidel + constructionGroupID + manufacturerID + manufacturerName
                    Me.VehicleType = paramsList(0)
                    Me.ConstructionGroupID = paramsList(3)
                    Me.ConstructionGroupName = paramsList(1)
                    ' Assigning a string piece to an Integer property converts it implicitly and
                    ' throws if the piece is not numeric; the same holds for ModelID and EngineID
                    ' below.
                    Me.ManufacturerID = paramsList(4)
                    Me.ManufacturerName = paramsList(2)
                    Me.CurrentStep = Steps.Model
                Case 6 ' typ automobilu + skupina vozidel + constructionGroupID + manufacturerID + manufacturerName + targetParams
                    Me.VehicleType = paramsList(0)
                    Me.ConstructionGroupID = paramsList(3)
                    Me.ConstructionGroupName = paramsList(1)
                    Me.ManufacturerID = paramsList(5)
                    Me.ManufacturerName = paramsList(2)
                    Me.TargetIDs = paramsList(4)
                    Me.CurrentStep = Steps.Model
                Case 7 ' typ automobilu + skupina vozidel + constructionGroupID + manufacturerID + manufacturerName + modelID + modelName
                    Me.VehicleType = paramsList(0)
                    Me.ConstructionGroupID = paramsList(4)
                    Me.ConstructionGroupName = paramsList(1)
                    Me.ManufacturerID = paramsList(5)
                    Me.ManufacturerName = paramsList(2)
                    Me.ModelID = paramsList(6)
                    Me.ModelName = paramsList(3)
                    Me.CurrentStep = Steps.Engine
                Case 8 ' typ automobilu + skupina vozidel + constructionGroupID + manufacturerID + manufacturerName + modelID + modelName + targetParams
                    Me.VehicleType = paramsList(0)
                    Me.ConstructionGroupID = paramsList(4)
                    Me.ConstructionGroupName = paramsList(1)
                    Me.ManufacturerID = paramsList(6)
                    Me.ManufacturerName = paramsList(2)
                    Me.ModelID = paramsList(7)
                    Me.ModelName = paramsList(3)
                    Me.TargetIDs = paramsList(5)
                    Me.CurrentStep = Steps.Engine
                Case 9 ' typ automobilu + skupina vozidel + constructionGroupID + manufacturerID + manufacturerName + modelID + modelName + engineID + engineName
                    Me.VehicleType = paramsList(0)
                    Me.ConstructionGroupID = paramsList(5)
                    Me.ConstructionGroupName = paramsList(1)
                    Me.ManufacturerID = paramsList(6)
                    Me.ManufacturerName = paramsList(2)
                    Me.ModelID = paramsList(7)
                    Me.ModelName = paramsList(3)
                    Me.EngineID = paramsList(8)
                    Me.EngineName = paramsList(4)
                    Me.CurrentStep = Steps.Products
                ' With 10 pieces the names fill positions 0 to 4, the group ID is at 5, the target
                ' IDs at 6, and the manufacturer, model and engine IDs at 7, 8 and 9.
                Case 10 ' typ automobilu + skupina vozidel + constructionGroupID + manufacturerID + manufacturerName + modelID + modelName + engineID + engineName + targetParams
                    Me.VehicleType = paramsList(0)
                    Me.ConstructionGroupID = paramsList(5)
                    Me.ConstructionGroupName = paramsList(1)
                    Me.ManufacturerID = paramsList(7)
                    Me.ManufacturerName = paramsList(2)
                    Me.ModelID = paramsList(8)
                    Me.ModelName = paramsList(3)
                    Me.EngineID = paramsList(9)
                    Me.EngineName = paramsList(4)
                    Me.TargetIDs = paramsList(6)
                    Me.CurrentStep = Steps.Products
            End Select
        End Sub
    End Class
End Namespace
