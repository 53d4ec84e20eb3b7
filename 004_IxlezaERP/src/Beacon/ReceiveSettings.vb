' Choose which users' events are received and the handler mode; an unassigned mode reads
' Immediate.
Imports Ixleza.ERP.Beacon

Namespace Beacon

    Public Enum EventReceiveType
        ForAllUsers = 1
        ForThisUser = 2
        NotForThisUser = 3
    End Enum

    Public Enum EventHandlerMode
        Immediate = 0
        LatencyBuffer = 1
    End Enum

End Namespace
