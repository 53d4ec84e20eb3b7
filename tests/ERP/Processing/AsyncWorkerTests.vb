Imports Ixleza.ERP.Processing

Public Class AsyncWorkerTests

    ''' <summary>
    ''' Records whether it is listed in the local process manager while running, and cancels itself
    ''' after the fourth of ten steps.
    ''' </summary>
    Private Class CountingProcess
        Inherits AsyncWorker

        Public Registered As Boolean

        Public Sub New()
            MyBase.New(False, "Counting", True, PerformanceImpact.low)
            Exclusivity = False
        End Sub

        Protected Overrides Sub Process()
            ' Read inside Process, so this proves the worker is registered during the run.
            Registered = Processes.ActiveProcessManager.Local.ContainsKey(ProcessGUID)
            For i As Integer = 1 To 10
                ' The flag is checked at the top of each step, so after Cancel at step 4 the loop
                ' leaves at step 5; four reports are made.
                If CancelPending Then Exit Sub
                ReportProgress(10, i, "step")
                If i = 4 Then Cancel()
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Throws from Process to show how a failed run is reported.
    ''' </summary>
    Private Class FailingProcess
        Inherits AsyncWorker

        Public Sub New()
            MyBase.New(False, "Failing", True, PerformanceImpact.low)
            Exclusivity = False
        End Sub

        Protected Overrides Sub Process()
            Throw New InvalidOperationException("broken")
        End Sub
    End Class

    <Fact>
    Public Sub RunSyncReportsProgressUntilCanceled()
        Dim Percents As New List(Of Integer)
        Dim FinishedCanceled As Boolean = False
        Using Worker As New CountingProcess
            AddHandler Worker.OnProgress, Sub(Info) Percents.Add(Info.BaseInfo.Percent)
            AddHandler Worker.OnFinish, Sub(Canceled) FinishedCanceled = Canceled
            ' Returns after the run; the worker must no longer be listed in the process manager by
            ' then.
            Worker.RunSync()

            Assert.True(Worker.Registered)
            Assert.False(Processes.ActiveProcessManager.Local.ContainsKey(Worker.ProcessGUID))
            ' Step 4 of 10 is 40 percent, the last report before the cancel takes effect.
            Assert.Equal(40, Percents.Max)
            Assert.True(FinishedCanceled)
        End Using
    End Sub

    <Fact>
    Public Sub RunAsyncDoesNotReportAFailedRunAsANormalFinish()
        ' OnFinish comes from another thread, so the test waits on this event, for at most 10
        ' seconds.
        Dim Finished As New Threading.ManualResetEventSlim
        Dim FinishedCanceled As Boolean = False
        Using Worker As New FailingProcess
            AddHandler Worker.OnFinish, Sub(Canceled)
                                            FinishedCanceled = Canceled
                                            Finished.Set()
                                        End Sub
            Worker.RunAsync()

            Assert.True(Finished.Wait(10000))
            ' A run that threw is reported with Canceled True, not as a normal finish.
            Assert.True(FinishedCanceled)
        End Using
    End Sub

End Class
