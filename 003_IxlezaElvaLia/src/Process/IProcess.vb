Namespace Process
    ''' <summary>
    ''' A process that a scheduled task runs: the task hands itself to RunAsTask and disposes the
    ''' process after the run. The task type belongs to the library that implements the process.
    ''' </summary>
    Public Interface IProcess
        Inherits IDisposable
        Sub RunAsTask(ByVal Task As Object)
    End Interface
End Namespace
