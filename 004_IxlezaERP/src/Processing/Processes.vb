' Keeps one shared process manager that tracks processes running in this client and mirrors the
' process rows stored on the server. Local processes are added and removed by GUID, and each
' change raises an instance event. The shared handlers pass that event on to the UI when one is
' attached. Remote is reloaded whenever the system event RemoteProcessStateChanged is handled,
' which is the same event ProcessRemote.TryCancel queues. The shared Count properties query the
' process table on every read and return 0 when the query fails.
Imports Ixleza.ERP.Beacon
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Processing

Public Class Processes : Inherits UIBase(Of IProcesses)
    ''' <summary>
    ''' Declared WithEvents so that the shared Handles methods below receive the singleton's events.
    ''' </summary>
    Protected Shared WithEvents iProcessManager As Processes

    Public Shared ReadOnly Property ActiveProcessManager As Processes
        Get
            Return iProcessManager
        End Get
    End Property

    ''' <summary>
    ''' Runs once before the class is first used, so the singleton exists before
    ''' ActiveProcessManager can be read.
    ''' </summary>
    Shared Sub New()
        iProcessManager = New Processes
    End Sub

#Region "Local processes directives"
    ''' <summary>
    ''' Each item-level UI call is followed by ProcessChanged with the whole manager, so the UI
    ''' receives both the single change and the full state.
    ''' </summary>
    Private Shared Sub iProcessManager_OnAdd(ByRef p As ProcessBase) Handles iProcessManager.OnAdd
        If UI IsNot Nothing Then
            UI.ProcessAdd(p)
            UI.ProcessChanged(iProcessManager)
        End If
    End Sub

    Private Shared Sub iProcessManager_OnRemoteChanged() Handles iProcessManager.OnRemoteChanged
        If UI IsNot Nothing Then
            UI.ProcessChanged(iProcessManager)
        End If
    End Sub

    Private Shared Sub iProcessManager_OnRemove(ByRef ProcessGUID As String) Handles iProcessManager.OnRemove
        If UI IsNot Nothing Then
            UI.ProcessRemove(ProcessGUID)
            UI.ProcessChanged(iProcessManager)
        End If
    End Sub

    'Local collection of processes
    Private ReadOnly _Local As New SortedList(Of String, ProcessBase)
    ''' <summary>
    ''' Keyed and ordered by GUID. Callers get the live list, so any change made directly through it
    ''' raises neither OnAdd nor OnRemove.
    ''' </summary>
    Public ReadOnly Property Local As SortedList(Of String, ProcessBase)
        Get
            Return Me._Local
        End Get
    End Property


    Public Event OnAdd(ByRef p As ProcessBase)
    Public Event OnRemove(ByRef ProcessGUID As String)

    ''' <summary>
    ''' A GUID that is already present keeps the existing entry and raises no event.
    ''' </summary>
    Public Sub AddProcess(p As ProcessBase)
        If Me.Local.ContainsKey(p.ProcessGUID) Then
            Return
        End If
        Me.Local.Add(p.ProcessGUID, p)
        RaiseEvent OnAdd(p)
    End Sub

    ''' <summary>
    ''' An unknown GUID is ignored and raises no event.
    ''' </summary>
    Public Sub RemoveProcess(ProcessGUID As String)
        If Not Me.Local.ContainsKey(ProcessGUID) Then
            Return
        End If
        Me.Local.Remove(ProcessGUID)
        RaiseEvent OnRemove(ProcessGUID)
    End Sub
#End Region

#Region "Remote processes by this agent"

    Public Event OnRemoteChanged()

    ''' <summary>
    ''' Rebuilt in full by RefreshRemoteProcesses; each entry is keyed by its row's GUID.
    ''' </summary>
    Private ReadOnly _Remote As New SortedList(Of String, ProcessRemote)
    Public ReadOnly Property Remote As SortedList(Of String, ProcessRemote)
        Get
            Return Me._Remote
        End Get
    End Property

#End Region

#Region "Events and refresh support - REMOTE"

    Private WithEvents SystemEvents As New FormPrivateEventsHandler(True)

    Private Sub ThisDisposed(sender As Object, e As EventArgs)
        RemoveHandler SystemEvents.GlobalEventHandled, AddressOf GlobalEvents_eEventHandled
        SystemEvents.Dispose()
    End Sub

    ''' <summary>
    ''' Only RemoteProcessStateChanged triggers a reload; every other event code received here is
    ''' ignored.
    ''' </summary>
    Private Sub GlobalEvents_eEventHandled(ByVal IDEvent As Events, ByVal ReceiveType As EventReceiveType) Handles SystemEvents.GlobalEventHandled
        If IDEvent = Events.RemoteProcessStateChanged Then
            RefreshRemoteProcesses()
        End If

    End Sub

    ''' <summary>
    ''' When the server is offline, Remote keeps its previous contents and OnRemoteChanged is not
    ''' raised. Any exception is logged and OnRemoteChanged is still raised, though Remote may be
    ''' left empty or partly filled.
    ''' </summary>
    Public Sub RefreshRemoteProcesses()
        Try
            If SQLServer.OnLine Then
                ' Cleared before reading so that rows deleted on the server also disappear from
                ' this list.
                Me.Remote.Clear()
                Dim SQLProcs As New SQLCommand
                ' Both user names come from left joins, so a process whose user has no match still
                ' appears, with an empty name.
                SQLProcs.CommandText =
                                            "SELECT _Sysevents_Processes.*," &
                                            "       isnull(UserRun.Uzivatel,'') as UserName ," &
                                            "       isnull(UserCancel.Uzivatel,'') as CancelUserName, " &
                                            "        isnull(TaskReportsProgress,0) as TaskReportsProgress" &
                                            " FROM   _Sysevents_Processes with (nolock)" &
                                            "       LEFT JOIN" &
                                            "       v_UZIVATELE_Jmeno as UserRun with (nolock) ON UserRun.ID=_Sysevents_Processes.UserID" &
                                            "       LEFT JOIN" &
                                            "       v_UZIVATELE_Jmeno as UserCancel with (nolock) ON UserCancel.ID=_Sysevents_Processes.CancelPendingByUserID" &
                                            "       "

                Using SQLProcs
                    Do While SQLProcs.Read()
                        ' The cancelling user's name, not their ID, is passed as
                        ' CancelPendingByUser.
                        Dim P As New ProcessRemote(
                                    CStr(SQLProcs.Reader("GUID")),
                                    CType(SQLProcs.Reader("ExpensiveLevel", PerformanceImpact._NA), PerformanceImpact),
                                    Me.ToDate(CDate(SQLProcs.Reader("Date"))),
                                    CStr(SQLProcs.Reader("ProcessName", "")),
                                    CStr(SQLProcs.Reader("ProcessDescription", "")),
                                    CInt(SQLProcs.Reader("UserID", -1)),
                                    CStr(SQLProcs.Reader("UserName", "")),
                                    CStr(SQLProcs.Reader("StationName", "")),
                                    SQLProcs.Reader("AllowCancel", 0).ToString().ToBoolean(),
                                    SQLProcs.Reader("CancelPending", 0).ToString().ToBoolean(),
                                    CStr(SQLProcs.Reader("CancelUserName", "")),
                                    CInt(SQLProcs.Reader("TaskID", -1)),
                                    CType(SQLProcs.Reader("TaskType", -1), Scheduller.TaskTypes),
                                    CInt(SQLProcs.Reader("TasksTotal", 0)),
                                    CInt(SQLProcs.Reader("TasksCurrent", 0)),
                                    CInt(SQLProcs.Reader("TaskItemProgress", 0)),
                                    CType(SQLProcs.Reader("TaskReportsProgress", 0), Boolean)
                                    )
                        ' A second row with the same GUID makes Add throw, which ends the loop and
                        ' falls into the catch block below.
                        Me.Remote.Add(P.ProcessGUID, P)
                    Loop
                End Using
                ' Raised only after every row has been read, so handlers see the complete list.
                RaiseEvent OnRemoteChanged()
            End If
        Catch ex As Exception
            Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            RaiseEvent OnRemoteChanged()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Counts all process rows for the given task ID and task type, running the query on every
    ''' read. Example: two rows with TaskID 7 and the given type give 2.
    ''' </summary>
    Shared Public ReadOnly Property CountRunnigByTask(TaskID As Integer, TaskType As Scheduller.TaskTypes) As Integer
        Get
            Dim Cmd As New SQLCommand
            Try
                Cmd.CommandText =
                "SELECT" &
                "	Count(ID) as Pocet " &
                "FROM" &
                "		_Sysevents_Processes with (nolock) " &
                "WHERE" &
                "		TaskID=" & TaskID & " AND  " &
                "			TaskType = " & CInt(TaskType) & " " &
                ""
                Return Cmd.ScalarInt32
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Counts rows started by the given user ID. Any error also gives 0, the same result as no
    ''' rows.
    ''' </summary>
    Shared Public ReadOnly Property CountRunnigByUserID(UserID As Integer) As Integer
        Get
            Dim Cmd As New SQLCommand
            Try
                Cmd.CommandText =
                "SELECT" &
                "	Count(ID) as Pocet " &
                "FROM" &
                "		_Sysevents_Processes with (nolock) " &
                "WHERE" &
                "		UserID=" & UserID & " " &
                ""
                Return Cmd.ScalarInt32
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Counts rows of the same task type, other than Proc's own, whose Date is earlier than Proc's
    ''' row. Example: rows dated 10:00 and 10:05 with Proc at 10:10 give 2. If Proc has no row, the
    ''' subquery yields NULL, no comparison is true, and the count is 0.
    ''' </summary>
    Shared Public ReadOnly Property CountRunnigByProcess(Proc As ProcessBase) As Integer
        Get
            Dim Cmd As New SQLCommand
            Try
                Cmd.CommandText =
                "SELECT" &
                "	Count(ID) as Pocet " &
                "FROM" &
                "		_Sysevents_Processes with (nolock) " &
                "WHERE" &
                "		GUID != '" & Replace(Proc.ProcessGUID, "'", "''") & "' AND  " &
                "			TaskType = " & CInt(Proc.IDTaskType) & " AND " &
                "			Date < (SELECT Date FROM _Sysevents_Processes with (nolock) WHERE GUID = '" & Replace(Proc.ProcessGUID, "'", "''") & "') " &
                ""
                Return Cmd.ScalarInt32
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Return 0
            End Try
        End Get
    End Property

End Class

End Namespace
