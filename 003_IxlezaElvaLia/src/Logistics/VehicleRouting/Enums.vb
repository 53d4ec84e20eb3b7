' Defines status and option enumerations for vehicle routing. The three response-status enums
' start at NotSet 0 and count up, so a default value reads as NotSet.
Namespace Logistics.VehicleRouting

    ''Represents the solver status.
    Public Enum SolverResponseStatusType
        NotSet
        OK
        FailedNotSolvedYet
        Failed
        FailedTimeout
        FailedInvalid
        [Error]
    End Enum

    ''Represents the problem status.
    Public Enum ProblemResponseStatusType
        NotSet
        OK
        [Error]
        MatrixBuilderFailed
        NoSolutions
    End Enum

    Public Enum MatrixBuilderResponseStatusType
        ''' <summary>
        ''' The matrix builder statuses run NotSet 0, OK 1 and Error 2, then the failures from 3 to
        ''' 5.
        ''' </summary>
        NotSet
        OK
        [Error]
        EmptyCoordinates
        MatrixIncompleted
        BuildInterrupted
    End Enum

    Public Enum MatrixBuilderCalculationType
        Optimistic
        BestGuess
        Pesimistic
    End Enum

    Public Enum MatrixBuilderSourceDataService
        GoogleDirectionsAPI
        GoogleDistanceMatrixAPI
    End Enum

    Public Enum Algorithm
        ''' <summary>
        ''' Implicit numbering from 1 gives Automatic the value 15. HeuristicMethod likewise runs 1
        ''' to 6, so 0 names a member in neither enum.
        ''' </summary>
        GlobalCheapestArc = 1
        LocalCheapestArc
        PathCheapestArc
        PathMostConstrainedArc
        EvaluatorStrategy
        AllUnperformed
        BestInsertion
        ParallelCheapestInsertion
        LocalCheapestInsertion
        Savings
        Sweep
        FirstUnboundMinValue
        Christofides
        SequentialCheapestInsertion
        Automatic
    End Enum

    Public Enum HeuristicMethod
        GreedyDescent = 1
        GuidedLocalSearch
        SimulatedAnnealing
        TabuSearch
        GenericTabuSearch
        Automatic
    End Enum

End Namespace
