' Defines the settings and result types of vehicle routing: a matrix builder response carries
' distance and duration matrices, solver responses carry nested integer lists with per-vehicle
' durations, and ProblemResponse gathers the builder response, a list of solver responses and the
' resulting solutions. ProblemSetting bundles the builder and solver settings, and its CopySetting
' copies both through their own CopySetting methods. The Imports line makes Target from the parent
' namespace usable here, while Point inside this namespace refers to the routing Point below, not
' the logistics one.
Imports Ixleza.ElvaLia.Logistics

Namespace Logistics.VehicleRouting

    ''' <summary>
    ''' The parameterless constructor leaves Status at its enum default and StatusMessage, Log and
    ''' both matrices Nothing, while the two-matrix constructor sets NotSet, empty strings and zero
    ''' counters.
    ''' </summary>
    Public Class MatrixBuilderResponse
        Public Property Status As MatrixBuilderResponseStatusType
        Public Property StatusMessage As String
        Public Property ElapsedTime As Int64
        Public Property Log As String
        ''' <summary>
        ''' Jagged arrays: each row is its own array, so nothing here forces rows to share a length
        ''' or the two matrices to share a shape.
        ''' </summary>
        Public Property DistanceMatrix As Int64()()
        Public Property DurationMatrix As Int64()()
        Public Property ConsumedUnits As Integer
        Public Sub New()

        End Sub

        Public Sub New(ByVal distanceMatrix As Int64()(), ByVal durationMatrix As Int64()())
            Me.Status = MatrixBuilderResponseStatusType.NotSet
            Me.StatusMessage = ""
            Me.ElapsedTime = 0
            Me.Log = ""
            Me.DistanceMatrix = distanceMatrix
            Me.DurationMatrix = durationMatrix
            Me.ConsumedUnits = 0
        End Sub
    End Class

    Public Class MatrixBuilderSetting
        Public Property SourceService As MatrixBuilderSourceDataService = MatrixBuilderSourceDataService.GoogleDirectionsAPI
        Public Property DepartureTime As DateTime = DateTime.MinValue
        Public Property CalcType As MatrixBuilderCalculationType = MatrixBuilderCalculationType.BestGuess
        Public Property ParallelConnectionLimit As Integer = 10
        Public Property AvoidTypeTolls As Boolean = False
        Public Property AvoidTypeHighways As Boolean = False
        Public Property AvoidTypeFerries As Boolean = False

        ''' <summary>
        ''' Copies the properties one by one; the DateTime, Integer and Boolean values are value
        ''' types, so changing them on the copy leaves the original alone.
        ''' </summary>
        Public Function CopySetting() As MatrixBuilderSetting
            Return New MatrixBuilderSetting() With {.SourceService = Me.SourceService, .DepartureTime = Me.DepartureTime, .CalcType = Me.CalcType,
                .ParallelConnectionLimit = Me.ParallelConnectionLimit, .AvoidTypeTolls = Me.AvoidTypeTolls, .AvoidTypeHighways = Me.AvoidTypeHighways, .AvoidTypeFerries = Me.AvoidTypeFerries}
        End Function
    End Class

    ''' <summary>
    ''' Separate from Logistics.Point despite the shared name: it pairs one Target with a distance,
    ''' polylines, and durations measured from the start and from the previous point, each in a real
    ''' and a matrix form.
    ''' </summary>
    Public Class Point

        Public Property Target As Target
        Public Property Distance As Int64
        Public Property DurationFromStartReal As Int64
        Public Property DurationFromPrevReal As Int64
        Public Property DurationFromStartMatrix As Int64
        Public Property DurationFromPrevMatrix As Int64
        Public Property Polylines As String()

        Public Sub New()

        End Sub
    End Class

    Public Class ProblemResponse
        Public Property Status As ProblemResponseStatusType = ProblemResponseStatusType.NotSet
        Public Property StatusMessage As String = ""
        Public Property ElapsedTime As Int64 = 0
        Public Property MatrixBuilderResponse As MatrixBuilderResponse
        ''' <summary>
        ''' Both lists are created with the response, so callers can add to them without checking
        ''' for Nothing.
        ''' </summary>
        Public Property SolverResponses As New List(Of SolverResponse)
        Public Property ProblemSolutions As New List(Of ProblemSolution)
        Public Property Rebuilt As Boolean = False


        Public Sub New()

        End Sub
    End Class

    Public Class ProblemSetting
        Public Property MatrixBuilderSetting As New MatrixBuilderSetting
        Public Property SolverSetting As New SolverSetting
        Public Property TargetOffset As Int64 = 60

        Public Sub New()

        End Sub

        ''' <summary>
        ''' A nested copy: the builder and solver settings are copied through their own CopySetting,
        ''' so only what SolverSetting.CopySetting shares, its TimeWindows list, stays linked to the
        ''' original.
        ''' </summary>
        Public Function CopySetting() As ProblemSetting
            Return New ProblemSetting() With {.MatrixBuilderSetting = Me.MatrixBuilderSetting.CopySetting(), .SolverSetting = Me.SolverSetting.CopySetting(), .TargetOffset = Me.TargetOffset}
        End Function
    End Class

    Public Class ProblemSolution
        Public Property Vehicles As New List(Of Vehicle)

        Public Sub New()

        End Sub

        Public Function IsEmpty() As Boolean
            Return Vehicles.Count = 0
        End Function
    End Class

    Public Class SolverResponse
        Public Property Status As SolverResponseStatusType
        Public Property StatusMessage As String
        Public Property ElapsedTime As Int64
        Public Property Solution As List(Of List(Of Integer))
        Public Property VehicleDurations As List(Of Int64)
        Public Property UsedSetting As SolverSetting
        Public Property UsedAlgorithm As Algorithm

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Starts with NotSet, an empty message and new empty lists, and keeps the given setting by
        ''' reference, so later changes to that SolverSetting object show in UsedSetting.
        ''' </summary>
        Public Sub New(ByVal setting As SolverSetting, ByVal algorithm As Algorithm)
            Me.Status = SolverResponseStatusType.NotSet
            Me.StatusMessage = ""
            Me.ElapsedTime = 0
            Me.Solution = New List(Of List(Of Integer))
            Me.VehicleDurations = New List(Of Int64)
            Me.UsedSetting = setting
            Me.UsedAlgorithm = algorithm
        End Sub

    End Class

    Public Class SolverSetting
        Public Property NumberOfVehicles As Integer = 1
        Public Property StartIndex As Integer = 0
        Public Property EndIndex As Integer = 0
        Public Property HeuristicTimeLimit As Integer = 3
        ''' <summary>
        ''' 1440 * 60 evaluates to 86400, the same default as MaximumTotalDuration.
        ''' </summary>
        Public Property MaximumSlackDuration As Int64 = 1440 * 60
        Public Property MaximumTotalDuration As Int64 = 1440 * 60
        Public Property TimeWindows As New List(Of TimeWindow)
        Public Property HeuristicMethod As HeuristicMethod = Ixleza.ElvaLia.Logistics.VehicleRouting.HeuristicMethod.Automatic
        Public Sub New()

        End Sub

        Public Function CopySetting() As SolverSetting
            ' TimeWindows is passed as the same List object, so the copy and the original share
            ' one list of time windows; the other properties are copied as values.
            Return New SolverSetting() With {.NumberOfVehicles = Me.NumberOfVehicles, .StartIndex = Me.StartIndex, .EndIndex = Me.EndIndex, .HeuristicTimeLimit = Me.HeuristicTimeLimit,
                .MaximumSlackDuration = Me.MaximumSlackDuration, .MaximumTotalDuration = Me.MaximumTotalDuration, .TimeWindows = Me.TimeWindows, .HeuristicMethod = Me.HeuristicMethod}
        End Function
    End Class
End Namespace
