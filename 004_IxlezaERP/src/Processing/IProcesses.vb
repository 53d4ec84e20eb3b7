' Declares members to add a process, remove one by GUID and pass a changed Processes list, plus
' PerformanceImpact, ranked low 1 to critical 5 with _NA at -1.
Namespace Processing

    Public Interface IProcesses

        Sub ProcessAdd(ByRef p As ProcessBase)
        Sub ProcessRemove(ByRef GUID As String)
        Sub ProcessChanged(ByRef list As Processes)

    End Interface

    Public Enum PerformanceImpact
        _NA = -1
        low = 1
        mid = 2
        high = 3
        veryhigh = 4
        critical = 5
    End Enum


End Namespace
