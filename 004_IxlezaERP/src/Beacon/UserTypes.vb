' Beacon user kinds and handler states; an unassigned handler state reads Stoped, not
' NotInitialized.
Namespace Beacon

    Public Enum UserTypes
        _NA = -1
        StandartAppUser = 1
        ServerUser = 2
    End Enum

    Public Enum SyseventsHandlerState
        NotInitialized = -1
        Stoped = 0
        Activated = 1
    End Enum

End Namespace
