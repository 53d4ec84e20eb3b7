' Gives long-running jobs a shared lifecycle. Each instance gets a GUID and is registered locally
' with ActiveProcessManager; when RegisterAsRemote is set, it also gets a row in
' _Sysevents_Processes that other clients can see. A derived process calls Register when it starts
' and Unregister when it ends, and in between uses Update to write a description or a percentage.
' While registered remotely, a worker thread started by Register refreshes DateValid every second
' and polls the row's CancelPending flag. Cancel, TryCancelProcess and that poll each raise
' CancelationPendig. Dispose sets the Disposed flag that ends the worker loop.
Imports System.ComponentModel
Imports System.Threading.Thread
Imports System.Reflection.MethodBase
Imports Ixleza.ERP.Beacon
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports System.Threading
Namespace Processing
Public MustInherit Class ProcessBase
  Implements IDisposable

#Region " Class members"
  ''' <summary>
  ''' FullExclusivityKey is the type name cut to this length, an underscore, and ExclusivityKey cut
  ''' to CExclusivityKeyColumnLenght, so at most 47 characters.
  ''' </summary>
  Private Const CProcessNameColumnLenght As Integer = 26                                             '26+20 = 46 * NVarChar(..) * 2B = 92
  Private Const CExclusivityKeyColumnLenght As Integer = 20                                          '26+20 = 46 * NVarChar(..) * 2B = 92

  Private ReadOnly iProcessGUID As String = ""
  Private _RegisterAsRemote As Boolean = False


  Public ReadOnly Property ProcessGUID As String
    Get
      Return iProcessGUID
    End Get
  End Property

  Public ReadOnly Property RegisterAsRemote As Boolean
    Get
      Return _RegisterAsRemote
    End Get
  End Property
#End Region


#Region " Sub / Function (Constructor/Deconstructor, Properties, Generic Procedures, Overriders)"

  ''' <summary>
  ''' Process base - creates a unique GUID for the current process instance
  ''' </summary>
  ''' <param name="RegisterAsRemote">Determines if this process will be visible by different clients</param>
  Public Sub New(ByVal RegisterAsRemote As Boolean)

    ' The upper-case form is what every statement below quotes in its WHERE GUID='...' clause, so
    ' the row can only be matched by this exact string.
    iProcessGUID = Guid.NewGuid.ToString.ToUpper

    _RegisterAsRemote = RegisterAsRemote
  End Sub

  Public Property Exclusivity As Boolean = True
  Public Property ExclusivityKey As String = ""
  Protected ReadOnly Property FullExclusivityKey As String
    Get
      ' Me.GetType gives the runtime (derived) type. For example, a class ImportInvoicesProcess
      ' with ExclusivityKey "BRANCH7" yields "ImportInvoicesProcess_BRANCH7", so two different
      ' subclasses only share a key if their names agree in the first 26 characters.
      Return NSCore.TypeExtensions.Left(Me.GetType.Name, CProcessNameColumnLenght) & "_" & NSCore.TypeExtensions.Left(ExclusivityKey, CExclusivityKeyColumnLenght)
    End Get
  End Property
  Public Property ExclusivityWaitingTime As Integer = 60

  Public Property Name As String = "Process name"
  Public Property Description As String = ""

#Region "Progress"

  ''' <summary>
  ''' Impact, IDTask, IDTaskType, Cancelable, ReportsProgress, TaskCount and TaskCurrent are written
  ''' into the remote row only once, by Register. Changing them afterwards does not reach the table.
  ''' </summary>
  Public Property Impact As PerformanceImpact = PerformanceImpact._NA
  Public Property IDTask As Integer = -1
  Public Property IDTaskType As Processing.Scheduller.TaskTypes = Processing.Scheduller.TaskTypes._NA
  Public Property Cancelable As Boolean = False
  Public Property ReportsProgress As Boolean = False
  Public Property TaskCount As Integer = 0
  Public Property TaskCurrent As Integer = 0

  Private iCancelPending As Boolean = False
  Public ReadOnly Property CancelPending As Boolean
    Get
      Return iCancelPending
    End Get
  End Property
  Public Property Canceled As Boolean = False

  Public Sub Cancel()
    iCancelPending = True
    ' Only local state changes here; no database write is made. Remote clients therefore do not
    ' see this cancel, unlike the one made by TryCancelProcess.
    Canceled = True

    RaiseEvent CancelationPendig()
  End Sub
  Public Event CancelationPendig()

#End Region

#End Region


#Region " Sub / Function (Interface control, ...)"

  ''' <summary>
  '''   Inserts record to remote table (starts running process)
  ''' </summary>
  Protected Sub Register()
    Register(TaskCount, TaskCurrent)
  End Sub

  ''' <summary>
  '''   Inserts record to remote table (starts running process with ability to specify ProgressPercent)
  ''' </summary>
  ''' <param name="TaskCount">New count of Tasks for current process</param>
  ''' <param name="TaskCurrent">New number of current task (When equals to TasksCount process is subsequently complete - is set to ProgressPercent = 100</param>
  ''' <remarks>  ProgressPercent  =  TaskCurrent / TasksTotal * 100</remarks>
  Protected Sub Register(ByVal TaskCount As Integer, ByVal TaskCurrent As Integer) 'Register to collection of tasks with GUID specific for this process instance

    ' Any failure is logged and swallowed, so the caller cannot tell whether registration
    ' succeeded. If the INSERT fails, the local AddProcess has already happened, but the worker
    ' thread and the UI event are skipped.
    Try
      'reinit by literal
      Canceled = False

      'set by params
      Me.TaskCount = TaskCount
      ' The arguments overwrite the properties before the INSERT reads them, so the row gets these
      ' values. The parameterless overload passes the current property values.
      Me.TaskCurrent = TaskCurrent

      'Register
      Processes.ActiveProcessManager.AddProcess(Me)

      If RegisterAsRemote Then

        Using SCOM As New Ixleza.ElvaLia.SQLClient.SQLCommand
          ' The row starts with CancelPending 0 and CancelPendingByUserID -1, and DateValid 30
          ' seconds ahead. The If(..., "") coalescing turns a Nothing result from Left into an
          ' empty string for Name (40), Description (80) and StationName (20). The value returned
          ' by AddParameter is spliced into the statement text.
          SCOM.CommandText &= "" & _
                              "INSERT INTO " & _
                              "   _Sysevents_Processes " & _
                              "               ( " & _
                              "               GUID ," & _
                              "                ExpensiveLevel ," & _
                              "                Date ," & _
                              "                DateValid ," & _
                              "                ProcessName" & vbTab & " ," & _
                              "                ProcessDescription" & vbTab & " ," & _
                              "                UserID" & vbTab & " ," & _
                              "                StationName" & vbTab & " , " & _
                              vbTab & vbTab & vbTab & vbTab & " AllowCancel,  " & _
                              "               CancelPending" & vbTab & " ," & _
                              "                CancelPendingByUserID,  " & _
                              vbTab & vbTab & vbTab & vbTab & " TaskID, " & _
                              vbTab & vbTab & vbTab & vbTab & "TaskType," & _
                              "               TaskReportsProgress, " & _
                              vbTab & vbTab & vbTab & "    TasksTotal," & vbTab & " " & _
                              vbTab & vbTab & vbTab & "    TasksCurrent, " & _
                              vbTab & vbTab & vbTab & "    ExclusivityKey" & _
                              "                ) " & _
                              "SELECT          '" & ProcessGUID & "', " & _
                              "                " & CInt(Impact) & ", " & _
                              "                GetDate(), " & _
                              "                DATEADD(second,30,GetDate()), " & _
                              "                " & SCOM.AddParameter("ProcessName", SqlDbType.NVarChar, If(NSCore.TypeExtensions.Left(Name, 40), "")) & ", " & _
                              "                " & SCOM.AddParameter("ProcessDescription", SqlDbType.NVarChar, If(NSCore.TypeExtensions.Left(Description, 80), "")) & ", " & _
                              "                " & Session.Info.User.ID & ", " & _
                              "                " & SCOM.AddParameter("StationName", SqlDbType.NVarChar, If(NSCore.TypeExtensions.Left(Session.Info.Machine.MachineName, 20), "")) & ", " & _
                              vbTab & vbTab & vbTab & vbTab & "   " & If(Cancelable, 1, 0) & ", " & _
                              "                0, " & _
                              "                -1, " & _
                              vbTab & vbTab & vbTab & vbTab & "  " & IDTask & ", " & _
                              vbTab & vbTab & vbTab & vbTab & "  " & CInt(IDTaskType) & ", " & _
                              "                " & If(ReportsProgress, 1, 0) & ", " & _
                              vbTab & vbTab & vbTab & vbTab & "  " & Me.TaskCount & ", " & _
                              vbTab & vbTab & vbTab & vbTab & "  " & Me.TaskCurrent & ", " & _
                              vbTab & vbTab & vbTab & vbTab & "  " & SCOM.AddParameter("ExclusivityKey", SqlDbType.NVarChar, FullExclusivityKey) & " "

          SCOM.CommandTimeout = 5
          SCOM.ExecuteNonQuery(10)
        End Using 'UnContextable 

        'starts thread that extends DateVisible for current process
        THRRegistration = New System.Threading.Thread(AddressOf ReinitRegistration)
        ' The thread is created without IsBackground, so it is a foreground thread. It keeps
        ' running until Dispose sets Disposed, and it is started again on every remote Register
        ' call.
        THRRegistration.Start()

        'UI update
        Controler.UIPublic.AddEvent(Events.RemoteProcessStateChanged)
      End If

    Catch Ex As Exception
      Logger.LogEx(Ex, GetCurrentMethod)
    End Try
  End Sub


  ''' <summary>
  ''' Updates process description in sysEvents remote-log
  ''' </summary>
  Public Sub Update(ByVal Description As String)

    Try
      ' Without the remote flag nothing at all happens: the description exists only in the
      ' database row.
      If RegisterAsRemote Then
        Using SCOM As New Ixleza.ElvaLia.SQLClient.SQLCommand
          SCOM.CommandText = "" & _
                             "UPDATE" & vbTab & vbTab & "_Sysevents_Processes SET" & vbTab & vbTab & "ProcessDescription= " & SCOM.AddParameter("ProcessDescription", SqlDbType.NVarChar, If(NSCore.TypeExtensions.Left(Description, 80), "")) & vbTab & " " & _
                             "WHERE" & vbTab & vbTab & "GUID='" & ProcessGUID & "' "


          SCOM.CommandTimeout = 5
          SCOM.ExecuteNonQuery(10)

          'UI update
          Controler.UIPublic.AddEvent(Events.RemoteProcessStateChanged)
        End Using 'UnContextable 

      End If

    Catch Ex As Exception
      Logger.LogEx(Ex, GetCurrentMethod)
    End Try
  End Sub

  ''' <summary>
  ''' Updates process progress in process detail
  ''' </summary>
  Public Sub Update(ByVal ProgressPercent As Integer)

    ' Only the upper bound is enforced. For example, 150 becomes 100, while -5 is written as -5.
    If ProgressPercent > 100 Then : ProgressPercent = 100 : End If

    Try
      If RegisterAsRemote Then
        Using SCOM As New Ixleza.ElvaLia.SQLClient.SQLCommand
          SCOM.CommandText = "" & _
                             "UPDATE" & vbTab & "    _Sysevents_Processes SET" & vbTab & vbTab & "TaskItemProgress= " & ProgressPercent & vbTab & " " & _
                             "WHERE" & vbTab & vbTab & "GUID='" & ProcessGUID & "' "


          SCOM.CommandTimeout = 5
          SCOM.ExecuteNonQuery(10)

          'UI update
          Controler.UIPublic.AddEvent(Events.RemoteProcessStateChanged)
        End Using 'UnContextable 

      End If

    Catch Ex As Exception
      Logger.LogEx(Ex, GetCurrentMethod)
    End Try
  End Sub


  Public Sub TryCancelProcess()
    Try
      ' The event fires locally before the database write and whether or not the process is
      ' remote. For a remote process it fires again about a second later, when ControlTryCancel
      ' reads CancelPending=1 from the row. Locally, iCancelPending stays unset until that poll.
      RaiseEvent CancelationPendig()

      If RegisterAsRemote Then
        Using SCOM As New Ixleza.ElvaLia.SQLClient.SQLCommand
          SCOM.CommandText = "" & _
                              "UPDATE" & vbTab & vbTab & "_Sysevents_Processes SET" & vbTab & vbTab & "CancelPending=1 , " & _
                              vbTab & vbTab & vbTab & "CancelPendingByUserID=" & Session.Info.User.ID & vbTab & " " & _
                              "WHERE" & vbTab & vbTab & "GUID='" & ProcessGUID & "' "

          SCOM.CommandTimeout = 5
          SCOM.ExecuteNonQuery(10)

          'UI update
          Controler.UIPublic.AddEvent(Events.RemoteProcessStateChanged)
        End Using 'UnContextable 

      End If


    Catch ex As Exception
      Logger.LogEx(ex, GetCurrentMethod)
    End Try
  End Sub


#Region "Register detail extension thread"

  ''' <summary>
  '''   Worker-thread method, that continuously extends time of process registration so it's visible for other clients. Only used when RegisterAsRemote flag is set to true ....
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub ReinitRegistration()

    If Not RegisterAsRemote Then : Exit Sub : End If

    ' Disposed is set by Dispose on another thread. The loop notices it only at the top of an
    ' iteration, so it can finish one more update, sleep and poll after Dispose returns.
    While Not Disposed

      'Reinit Time to live value for current GUID
      Try
        ' A failed heartbeat is ignored entirely rather than logged, so one transient error does
        ' not end the loop. The next pass, a second later, tries again.
        Using SCOM As New Ixleza.ElvaLia.SQLClient.SQLCommand
          SCOM.CommandText = "" & _
                             "UPDATE _Sysevents_Processes SET" & _
                             " DateValid=DATEADD(second,30,GetDate()) " & _
                             "WHERE GUID='" & ProcessGUID & "'"
          SCOM.CommandTimeout = 3
          SCOM.ExecuteNonQuery(10)
        End Using 'UnContextable  'Using: Try-Catch-Finally
      Catch Ex As Exception

      End Try

      If System.Threading.Thread.CurrentThread IsNot Nothing And _
                 System.Threading.Thread.CurrentThread.IsAlive Then
        ' One-second cadence: DateValid is kept about 29 to 30 seconds ahead of the server time,
        ' and remote cancel requests are picked up within about a second.
        System.Threading.Thread.Sleep(1000) 'Sleep for second
      End If

      'Check for pending cancel
      ControlTryCancel()
    End While


  End Sub

  ''' <summary>
  ''' Serve to receive cancel from remote
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub ControlTryCancel()

    ' Once a cancel is recorded, the row is no longer queried and the event is not raised again
    ' from here. Unregister clears the flag so a later registration polls again.
    If iCancelPending Then : Exit Sub : End If
    If Not RegisterAsRemote Then : Exit Sub : End If

    'select cancel from remote db and cancels if true
    Try
      Using SCOM As New Ixleza.ElvaLia.SQLClient.SQLCommand
        SCOM.CommandText = "" & _
                           "SELECT isnull(CancelPending,0) as CancelPending" & _
                           " FROM _Sysevents_Processes WITH (nolock) " & _
                           "WHERE GUID='" & ProcessGUID & "'"
        SCOM.CommandTimeout = 3
        ' isnull makes a NULL CancelPending read as 0. Only the value 1 written by
        ' TryCancelProcess triggers the local cancel and the event, which then run on this worker
        ' thread.
        If SCOM.ScalarInt32(10) = 1 Then
          iCancelPending = True
          Canceled = True
          RaiseEvent CancelationPendig()
        End If

      End Using 'UnContextable  'Using: Try-Catch-Finally

    Catch ex As Exception
      Logger.LogEx(ex, GetCurrentMethod)
    End Try
  End Sub
  Private THRRegistration As System.Threading.Thread
#End Region

  ''' <summary>
  '''   Deletes process record from remote table of running processes
  ''' </summary>
  Protected Sub Unregister()

    Try

      ' Local removal happens first and regardless of RegisterAsRemote.
      Processes.ActiveProcessManager.RemoveProcess(ProcessGUID)

      If RegisterAsRemote Then
        Using SCOM As New Ixleza.ElvaLia.SQLClient.SQLCommand
          SCOM.CommandText = "" & _
                             "DELETE _Sysevents_Processes " & _
                             "WHERE GUID='" & ProcessGUID & "'"

          SCOM.CommandTimeout = 5
          SCOM.ExecuteNonQuery(10)

          'UI update
          Controler.UIPublic.AddEvent(Events.RemoteProcessStateChanged)
        End Using 'UnContextable 

      End If

      ' Canceled is left as it is here; Register resets it instead. Only the poll guard is
      ' reopened here.
      iCancelPending = False

    Catch Ex As Exception
      Logger.LogEx(Ex, GetCurrentMethod)
    End Try
  End Sub

#End Region


  ''' <summary>
  ''' Adds simple log informaion
  ''' </summary>
  ''' <param name="Text">Input string for log</param>
  ''' <remarks></remarks>
  Public Sub AppendLog(ByVal Text As String)
    'Log add with simple minified event
    Controler.UIPrivate.AddEvent(EventsPrivate._textinfo, Text.Replace(vbCrLf, ""))
  End Sub
  ''' <summary>
  ''' Adds simple log informaion
  ''' </summary>
  ''' <param name="ExMessage">Input string for log</param>
  ''' <remarks></remarks>
  Public Sub AppendLogErr(ByVal ExMessage As String)
    Controler.UIPrivate.AddEvent(EventsPrivate._errinfo, ExMessage.Replace(vbCrLf, ""))
  End Sub


#Region " Exclusivity"
  ''' <summary>
  ''' Requires this instance's own row to exist. Without it the subquery yields NULL, Date &lt; NULL
  ''' matches nothing, and the count is 0.
  ''' </summary>
  Protected Function CompetitorIsRunning() As Boolean
    Try
      Using SCOM As New Ixleza.ElvaLia.SQLClient.SQLCommand
        SCOM.CommandText = "" & _
        "SELECT Count(*)" & _
            " FROM       _Sysevents_Processes" & _
            " WHERE      ExclusivityKey = " & SCOM.AddParameter("ExclusivityKey", SqlDbType.NVarChar, FullExclusivityKey) & _
            "            And GUID != " & SCOM.AddParameter("GUID", SqlDbType.NVarChar, ProcessGUID) & _
            "            And Date < (SELECT Date FROM _Sysevents_Processes WHERE GUID=" & SCOM.AddParameter("GUID", SqlDbType.NVarChar, ProcessGUID) & ") "

        ' Example: this row is dated T and another row with the same key is dated T-2s. The count
        ' is 1, so this returns True. For the older row the count is 0, so the oldest registration
        ' proceeds. Rows with identical Date do not count each other.
        If SCOM.ScalarInt32(0) > 0 Then 'there's at least one competitor older than this Instance
          Return True
        Else
          Return False 'no competitor OR youngest competitor process
        End If

      End Using

    Catch Ex As Exception
      Logger.LogEx(Ex, GetCurrentMethod)
      ' An error is reported as "no competitor", so exclusivity is not enforced when the query
      ' fails.
      Return False
    End Try
  End Function
#End Region


#Region " Class IDisposable implementation"

#Region " Events"
  Public Event OnDispose()
#End Region

#Region "IDisposable Members"
  Private Disposed As Boolean = False
  ''' <summary>
  ''' Dispose deletes no database row and does not call Unregister. Clearing THRRegistration only
  ''' drops the reference; the thread itself stops on its next check of Disposed.
  ''' </summary>
  Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    If Not Disposed Then
      ' Release resources
      If disposing Then
        'the worker-thread ReinitRegistration ends by evaluating the Disposed flag

        THRRegistration = Nothing

        RaiseEvent OnDispose()
      End If
    End If
    ' Set outside the disposing branch so that either call path stops the worker loop.
    Disposed = True
  End Sub
  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
#End Region


#End Region

  ''' <summary>
  ''' This runs for every raising of CancelationPendig, including the repeated one after
  ''' TryCancelProcess. Each raising writes this three-line banner to the private UI log.
  ''' </summary>
  Private Sub Process_CancelationPendig() Handles Me.CancelationPendig
    Controler.UIPrivate.AddEvent(EventsPrivate._textinfo, "*********************************************************************************")
    Controler.UIPrivate.AddEvent(EventsPrivate._textinfo, "CANCEL REQUEST HANDLED (system is trying to cancel process (cancelation pending))")
    Controler.UIPrivate.AddEvent(EventsPrivate._textinfo, "*********************************************************************************")
  End Sub

End Class
End Namespace
