' Base for long-running jobs whose work a subclass supplies by overriding Process. The work runs
' on the caller's thread through RunSync (RunAsTask copies scheduler task fields first) or on a
' BackgroundWorker through RunAsync. Both paths register, raise OnStart and an empty OnProgress,
' run ProcessInternal, which can wait out a competing job, and finish with OnFinish and
' Unregister. ReportProgress drops repeated infos, sends each new one to OnProgress directly or
' through the worker, and passes its percent to Update. The class's own OnProgress handler posts a
' UI text line only when the percent changes.
Imports System.ComponentModel
Imports Ixleza.ERP.Beacon
Imports Ixleza.ERP.Culture


Namespace Processing
    Public MustInherit Class AsyncWorker
        Inherits ProcessBase
        Implements NSCore.Process.IProcess
        Public Enum WorkerModes
            Async
            Sync
        End Enum
        Private WithEvents BG As BackgroundWorker = Nothing
        Private Mode As WorkerModes = WorkerModes.Sync
        Private SyncIsWorking As Boolean = False
        Private Task As Scheduller.TaskBase = Nothing
        ''' <summary>
        ''' In async mode the worker's IsBusy decides; SyncIsWorking is used when no worker has been
        ''' created.
        ''' </summary>
        ReadOnly Property IsWorking() As Boolean
            Get
                Select Case Mode
                    Case WorkerModes.Async
                        If BG IsNot Nothing Then
                            Return BG.IsBusy
                        Else
                            Return SyncIsWorking
                        End If
                    Case WorkerModes.Sync
                        Return SyncIsWorking
                End Select
                Return False
            End Get
        End Property

        Public Sub New(ByVal RegisterAsRemote As Boolean, ByVal Name As String, ByVal Cancelable As Boolean, ByVal Impact As PerformanceImpact)
            MyBase.New(RegisterAsRemote)
            Me.Name = Name
            Me.Cancelable = Cancelable
            Me.Impact = Impact
            ReportsProgress = True
        End Sub
        ''' <summary>
        ''' Copies identity and counters from the scheduler task, runs synchronously, then writes
        ''' Canceled back to the task. If RunSync throws, the write-back and the clearing of Me.Task
        ''' are skipped.
        ''' </summary>
        Public Sub RunAsTask(ByVal Task As Scheduller.TaskBase)
            Me.Task = Task
            With Me.Task
                IDTask = .IDTask
                IDTaskType = .IDTaskType
                Name = .Name
                Description = .Description
                TaskCount = .TaskCount
                TaskCurrent = .TaskCurrent
                RunSync()
                .Canceled = Canceled
            End With
            Me.Task = Nothing
        End Sub
        Private Sub RunAsTask(ByVal Task As Object) Implements NSCore.Process.IProcess.RunAsTask
            ' An argument that is not a Scheduller.TaskBase makes this cast throw
            ' InvalidCastException.
            RunAsTask(CType(Task, Scheduller.TaskBase))
        End Sub
        Public Sub RunSync()
            Try
                Mode = WorkerModes.Sync
                Register()
                RaiseEvent OnStart(WorkerModes.Sync)
                RaiseEvent OnProgress(New ProgressInfoExtended(0, 0, "", 0, 0, ""))
                ' Set only after OnStart and the first progress, so IsWorking reads False inside
                ' those handlers.
                SyncIsWorking = True
                ProcessInternal()
            Catch ex As Exception
                Throw ex
            Finally
                ' The Finally block runs on success and on failure, so OnFinish and Unregister
                ' always follow a started run.
                SyncIsWorking = False
                RaiseEvent OnFinish(CancelPending)
                Unregister()
            End Try
        End Sub
        Public Sub RunAsync()
            RunAsync(0, 0)
        End Sub
        Public Sub RunAsync(ByVal TaskCount As Integer, ByVal TaskCurrent As Integer)
            If BG Is Nothing Then
                BG = New BackgroundWorker
                BG.WorkerReportsProgress = True
                BG.WorkerSupportsCancellation = True
            End If
            ' A second RunAsync while the worker is busy is silently ignored, and no events fire.
            If BG.IsBusy Then Exit Sub
            Mode = WorkerModes.Async
            Register(TaskCount, TaskCurrent)
            RaiseEvent OnStart(WorkerModes.Async)
            RaiseEvent OnProgress(New ProgressInfoExtended(0, 0, "", 0, 0, ""))
            ' ProcessInternal then runs on a thread-pool thread through BG_DoWork.
            BG.RunWorkerAsync()
        End Sub
        Public Event OnStart(ByVal Mode As WorkerModes)
        Public Event OnProgress(ByVal info As ProgressInfoExtended)
        Public Event OnFinish(ByVal Canceled As Boolean)
        Private Sub ProcessInternal()
            If Exclusivity Then
                Dim i As Integer = 0
                ' Polls once a second. With ExclusivityWaitingTime = 5 and a competitor that keeps
                ' running, the messages count down 4..0. After the fifth sleep Canceled becomes
                ' True and Process never runs.
                Do While CompetitorIsRunning()
                    Threading.Thread.Sleep(1000)
                    i += 1
                    ReportProgress(0, Translation.Translator.TranslateObject("Čekání na konkurenční úlohu") & " (" & (ExclusivityWaitingTime - i) & " seconds)")
                    AppendLog("Competitive waiting seconds " & i & " from " & ExclusivityWaitingTime)
                    ' The competitor is checked again here, so one that stops at the limit ends
                    ' the loop and lets Process run.
                    If (i >= ExclusivityWaitingTime) AndAlso CompetitorIsRunning() Then
                        Canceled = True
                        Exit Sub
                    End If
                Loop
                ReportProgress(0, Translation.Translator.TranslateObject("Příprava..."))
                Process()
            Else
                ReportProgress(0, Translation.Translator.TranslateObject("Příprava..."))
                Process()
            End If
        End Sub
        Protected MustOverride Sub Process()
        Public Overloads Sub ReportProgress(ByVal Total As Integer, ByVal Current As Integer, ByVal BaseText As String)
            ReportProgress(New ProgressInfoExtended(Total, Current, BaseText, 1, 0, ""))
        End Sub
        Public Overloads Sub ReportProgress(ByVal BaseTotal As Integer, ByVal BaseCurrent As Integer, ByVal BaseText As String _
                                            , ByVal ExtendedTotal As Integer, ByVal ExtendedCurrent As Integer, ByVal ExtendedText As String)
            ReportProgress(New ProgressInfoExtended(BaseTotal, BaseCurrent, BaseText, ExtendedTotal, ExtendedCurrent, ExtendedText))
        End Sub
        Public Overloads Sub ReportProgress(ByVal BasePercent As Integer, ByVal BaseText As String)
            ' Total is fixed at 100, so BasePercent 40 is reported as 40 of 100.
            ReportProgress(New ProgressInfoExtended(100, BasePercent, BaseText, 1, 0, ""))
        End Sub
        Private LastProgress As ProgressInfoExtended = Nothing
        Private LastPercent As Integer = 0
        Public Overloads Sub ReportProgress(ByVal info As ProgressInfoExtended)
            If LastProgress IsNot Nothing Then
                ' Uses ProcessInternalExtended.Equals; a repeated info is dropped before the event
                ' and before Update.
                If LastProgress.Equals(info) Then Exit Sub
            End If
            LastProgress = info
            Select Case Mode
                Case WorkerModes.Async
                    If BG IsNot Nothing Then
                        ' The info travels in UserState. BG_ProgressChanged re-raises it as
                        ' OnProgress on the worker's synchronization context.
                        BG.ReportProgress(0, info)
                    Else
                        RaiseEvent OnProgress(info)
                    End If
                Case WorkerModes.Sync
                    RaiseEvent OnProgress(info)
            End Select
            ' Update runs in both modes, after routing.
            Update(info.BaseInfo.Percent)
        End Sub
        Private Sub BG_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BG.DoWork
            ProcessInternal()
        End Sub
        Private Sub BG_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BG.ProgressChanged
            RaiseEvent OnProgress(e.UserState)
        End Sub
        Private Sub BG_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BG.RunWorkerCompleted
            ' In async mode an exception from Process is logged here instead of reaching the
            ' caller, as it does in RunSync.
            If e.Error IsNot Nothing Then AppendLogErr("Process failed: " & e.Error.ToString())
            ' OnFinish gets True for both cancellation and failure, so this flag alone cannot tell
            ' them apart.
            RaiseEvent OnFinish(CancelPending OrElse e.Error IsNot Nothing)
            Unregister()
        End Sub
        Private Sub AsyncWorker_OnDispose() Handles Me.OnDispose
            If BG IsNot Nothing Then
                BG.Dispose()
            End If
        End Sub
        Private Sub ProcessAsync_OnProgress(info As ProgressInfoExtended) Handles Me.OnProgress
            ' LastPercent starts at 0 and is not reset between runs. A sequence of 0, 0, 25 posts
            ' only the 25% line.
            If info.BaseInfo.Percent = LastPercent Then Exit Sub
            LastPercent = info.BaseInfo.Percent
            Controler.UIPrivate.AddEvent(EventsPrivate._textinfo, info.BaseInfo.Text & "... (" & info.BaseInfo.Percent & "%)")
        End Sub
    End Class
End Namespace
