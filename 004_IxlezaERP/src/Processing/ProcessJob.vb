Namespace Processing
    ''' <summary>
    ''' ProcessJob is another name of AsyncWorker: the processes that inherit it run and report through
    ''' AsyncWorker.
    ''' </summary>
    Public MustInherit Class ProcessJob
        Inherits AsyncWorker

        Public Sub New(ByVal RegisterAsRemote As Boolean, ByVal Name As String, ByVal Cancelable As Boolean, ByVal Impact As PerformanceImpact)
            MyBase.New(RegisterAsRemote, Name, Cancelable, Impact)
        End Sub
    End Class
End Namespace
