' Declares two password-taking operations, each returning an OperationResult.
Namespace Entities
Public Interface IRemoteControlWS
    Function RestartApplication(password As String) As OperationResult
    Function RemoveAllSessions(password As String) As OperationResult
End Interface
End Namespace
