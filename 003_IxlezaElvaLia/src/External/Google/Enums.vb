Imports System.ComponentModel

Namespace External.Google

    ''' <summary>
    ''' The Description attributes hold display text, and AntColony is 0, so it is the default when
    ''' a value is left unset.
    ''' </summary>
    Public Enum AlgorithmSource
        <Description("Ant Colony")> AntColony = 0
        <Description("Google OR-Tools")> GoogleORTools = 1
    End Enum

    ''' <summary>
    ''' _BestGuess is -1, so the default value 0 is Pessimistic.
    ''' </summary>
    Public Enum CalcTimeType
        <Description("Optimalizovaný")> _BestGuess = -1
        <Description("Pesimistický")> Pessimistic = 0
        <Description("Optimistický")> Optimistic = 1
        ''' <summary>
        ''' DepartureTime has the same value (-1) as _BestGuess, so the two can't be told apart at
        ''' run time.
        ''' </summary>
        DepartureTime = _BestGuess
    End Enum

End Namespace
