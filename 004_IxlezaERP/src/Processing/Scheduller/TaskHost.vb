' Runs a scheduled task by asking the subclass for a process through GetProcess and running that
' process with this host as its task context. Both constructors look up the display name, and
' optionally the category, through the translator, using keys built from the task key and passing
' the supplied text along. Both Run overloads follow the same sequence: set the progress counters,
' get the process, raise OnStart, log the start, run, dispose, log the finish and raise OnFinish.
' Exceptions are logged and not rethrown. Configuration is XML, which GetConfig copies into a new
' typed configuration object.
Namespace Processing.Scheduller
    Public MustInherit Class TaskHost
        Inherits TaskBase
        Public Delegate Sub OnStartEventHandler()
        Public Delegate Sub OnFinishEventHandler(Cancelled As Boolean)
        Public Event OnStart As OnStartEventHandler
        Public Event OnFinish As OnFinishEventHandler
        Public MustOverride Function GetProcess() As NSCore.Process.IProcess

        Public Sub New(Key As Integer, Name As String)
            ' Keys are built by concatenation, so key 7 looks up "TI_ITEM_7" under the
            ' schedule-manager locator. The category overload below also looks up
            ' "TI_ITEM_CATEGORY_7".
            MyBase.New(Key, Culture.Translation.Translator.LoadObject(New Culture.Translation.ObjectLocator("IXLEZA_SCHEDULE_MANAGER", "SCHEDULED_TASK", "IXLEZA"), "TI_ITEM_" & Key, Name))
        End Sub

        Public Sub New(Key As Integer, Name As String, Category As String)
            MyBase.New(Key, Culture.Translation.Translator.LoadObject(New Culture.Translation.ObjectLocator("IXLEZA_SCHEDULE_MANAGER", "SCHEDULED_TASK", "IXLEZA"), "TI_ITEM_" & Key, Name), Culture.Translation.Translator.LoadObject(New Culture.Translation.ObjectLocator("IXLEZA_SCHEDULE_MANAGER", "SCHEDULED_TASK", "IXLEZA"), "TI_ITEM_CATEGORY_" & Key, Category))
        End Sub

        Public Overrides ReadOnly Property ConfigType As ConfigTypes
            Get
                Return ConfigTypes.XML
            End Get
        End Property

        ''' <summary>
        ''' T needs a public parameterless constructor, or Activator throws. T must also be
        ''' TaskInfoConfiguration or derive from it, or the cast on the next line throws
        ''' InvalidCastException. The new instance gets only this host's XML.
        ''' </summary>
        Public Function GetConfig(Of T)() As T
            Dim res As Object = Activator.CreateInstance(GetType(T))
            CType(res, ERP.Config.TaskInfoConfiguration).XML = Me.XML
            Return CType(res, T)
        End Function

        ''' <summary>
        ''' Total and Current are stored before GetProcess runs, so the process sees them on this
        ''' host when RunAsTask receives it.
        ''' </summary>
        Public Overrides Sub Run(Total As Integer, Current As Integer)
            Dim proc As NSCore.Process.IProcess = Nothing
            Try
                Me.TaskCount = Total
                Me.TaskCurrent = Current
                proc = GetProcess()
                ' With no process, only an error line is logged, and neither OnStart nor OnFinish
                ' is raised.
                If proc IsNot Nothing Then
                    RaiseEvent OnStart()
                    AppendLog(Me.Name + " - STARTED")
                    proc.RunAsTask(Me)
                    proc.Dispose()
                    AppendLog(Me.Name + " - FINISHED" + If(Me.Canceled, " (CANCELED)", ""))
                    ' OnFinish is reached only if RunAsTask returns normally. If it throws, the
                    ' FINISHED log and OnFinish are skipped, and the Finally block still disposes
                    ' the process.
                    RaiseEvent OnFinish(Me.Canceled)
                Else
                    AppendLog("ERROR: " + Me.Name + " - Proces not set.")
                End If
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Finally
                If proc IsNot Nothing Then proc.Dispose()
            End Try
        End Sub

        ''' <summary>
        ''' Runs the same sequence as the overload above, but with both progress counters reset to 0
        ''' instead of taken from the caller.
        ''' </summary>
        Public Overrides Sub Run()
            Dim proc As NSCore.Process.IProcess = Nothing
            Try
                Me.TaskCount = 0
                Me.TaskCurrent = 0
                proc = GetProcess()
                If proc IsNot Nothing Then
                    RaiseEvent OnStart()
                    AppendLog(Me.Name + " - STARTED")
                    proc.RunAsTask(Me)
                    proc.Dispose()
                    AppendLog(Me.Name + " - FINISHED" + If(Me.Canceled, " (CANCELED)", ""))
                    RaiseEvent OnFinish(Me.Canceled)
                Else
                    AppendLog("ERROR: " + Me.Name + " - Proces not set.")
                End If
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Finally
                If proc IsNot Nothing Then proc.Dispose()
            End Try
        End Sub

    End Class
End Namespace
