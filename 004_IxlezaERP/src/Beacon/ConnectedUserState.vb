' User connection state; _NA = -1 means unknown, and an unassigned value reads isOut.
Imports Ixleza.ERP.Beacon

Namespace Beacon
    Public Enum ConnectedUserState
        _NA = -1
        isActive = 1
        isOut = 0
    End Enum

End Namespace
