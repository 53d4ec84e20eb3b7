' Defines partner priority levels: none is -1 and A to C are 1 to 3. Each level is reachable under
' underscored, plain, English and Czech names, and 0 is unnamed.
Imports System.ComponentModel

Namespace Partners
    Public Enum Priorita
        <Description("Bez priority")> _None = -1
        <Description("Priorita A")> _PrioritaA = 1
        <Description("Priorita B")> _PrioritaB = 2
        <Description("Priorita C")> _PrioritaC = 3
        Priorityless = _None
        PrioritaA = _PrioritaA
        PrioritaB = _PrioritaB
        PrioritaC = _PrioritaC
        Vysoká = _PrioritaA
        Střední = _PrioritaB
        Nízká = _PrioritaC
    End Enum
End Namespace
