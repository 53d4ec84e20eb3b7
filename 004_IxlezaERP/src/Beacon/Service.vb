' Keeps one shared set of three watchers that InitWatcher creates once, StartWatcher starts and
' StopWatcher stops, so InitWatcher must run first or the start and stop calls find Nothing and do
' nothing. UserWatcher registers this client as a row in _Sysevents_Users and keeps its
' DateForDelete 30 seconds ahead of server time from a background loop while the user is active.
' EventsWatcherGlobal polls _Sysevents every 800 ms and compares each event's Datum with the last
' value it saw. It reports newer rows through the worker's progress channel, where they become
' eEventHandled. AddEvent writes events by bumping that Datum, which is how other polling clients
' notice them; EventsWatcherPrivate only holds a state flag and raises in-process events on
' request.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Threading
Imports Ixleza.ERP.Config
Imports Microsoft.Data.SqlClient
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.RecordObject
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports SQLCommand = Ixleza.ElvaLia.SQLClient.SQLCommand

Namespace Beacon

''' <summary>
''' Služba obsahující činnosti pro signalizaci a ovládání stavu aplikace 
''' </summary>
Friend Class Service
  ''' <summary>
  ''' Set only by InitWatcher, after all three watchers exist.
  ''' </summary>
  Private Shared iIsInitialized As Boolean = False
  Private Shared iEventsGlobalUser As UserWatcher = Nothing
  Private Shared iEventsGlobal As EventsWatcherGlobal = Nothing
  Private Shared iEventsPrivate As EventsWatcherPrivate = Nothing

  ''' <summary>
  ''' Oznamuje zda je služba inicializována
  ''' </summary>
  Public Shared ReadOnly Property IsInitialized As Boolean
    Get
      Return iIsInitialized
    End Get
  End Property

  ''' <summary>
  ''' Inicializace služby
  ''' </summary>
  Public Shared Sub InitWatcher()
    ' Repeat calls return here, so the existing watcher instances are kept rather than replaced.
    If IsInitialized Then Return
    iEventsGlobalUser = New UserWatcher
    iEventsGlobal = New EventsWatcherGlobal
    iEventsPrivate = New EventsWatcherPrivate
    iIsInitialized = True
  End Sub

  ''' <summary>
  ''' Start služby
  ''' </summary>
  Public Shared Sub StartWatcher()
    ' The user watcher is not started here; its row and heartbeat begin only when LogIn is called.
    If iEventsGlobal IsNot Nothing Then iEventsGlobal.StartControl()
    If iEventsPrivate IsNot Nothing Then iEventsPrivate.StartControl()
  End Sub

  ''' <summary>
  ''' Zastavení služby
  ''' </summary>
  Public Shared Sub StopWatcher()
    ' The user row is deleted before polling stops.
    If iEventsGlobalUser IsNot Nothing Then iEventsGlobalUser.LogOut()
    If iEventsGlobal IsNot Nothing Then iEventsGlobal.StopControl()
    If iEventsPrivate IsNot Nothing Then iEventsPrivate.StopControl()
  End Sub

  ''' <summary>
  ''' Reprezentuje službu používanou pro signalizování aktivity uživatele naaplikaci
  ''' </summary>
  Public Shared ReadOnly Property EventsGlobalUser As UserWatcher
    Get
      Return iEventsGlobalUser
    End Get
  End Property

  ''' <summary>
  ''' Reprezentuje hlavní, globální mechanismus služby
  ''' </summary>
  Public Shared ReadOnly Property EventsGlobal As EventsWatcherGlobal
    Get
      Return iEventsGlobal
    End Get
  End Property

  ''' <summary>
  ''' Reprezentuje privátní globální mechanismus služby
  ''' </summary>
  Public Shared ReadOnly Property EventsPrivate As EventsWatcherPrivate
    Get
      Return iEventsPrivate
    End Get
  End Property

  ''' <summary>
  ''' Reprezentuje službu používanou pro signalizování aktivity uživatele naaplikaci
  ''' </summary>
  Friend Class UserWatcher

    ''' <summary>
    ''' Runs ReinitUser, the heartbeat loop that refreshes DateForDelete.
    ''' </summary>
    Private WithEvents BG As New BackgroundWorker
    Dim IsActive As Boolean = False
    ''' <summary>
    ''' 32 uppercase hex characters identifying this client's row in _Sysevents_Users.
    ''' </summary>
    Friend UserGUID As String = Guid.NewGuid.ToString.Replace("-", "").ToUpperInvariant

    Friend Sub LogIn(Type As UserTypes)
      ' A second LogIn while active does nothing, so the row is inserted only once per active
      ' session.
      If IsActive Then Exit Sub
      Try
        Using cmd As New SQLCommand
          ' DateForDelete starts 30 seconds past server time; ReinitUser keeps pushing it forward.
          ' Type goes into the statement as its numeric value.
          cmd.CommandText = "INSERT INTO _Sysevents_Users (ID_Uzivatel,GUID,Stanice,Datum,DateForDelete,AppType) values (" & Session.Info.User.ID & ",'" & UserGUID & "', '" & Session.Info.Machine.MachineName & "' ,GetDate(), DATEADD(second,30,GetDate())," & Type & ") "
          cmd.ExecuteNonQuery(5)
          ' Set only after the insert succeeds; if it throws, the exception is logged and the
          ' heartbeat never starts.
          IsActive = True
          ' After a LogOut followed by a quick LogIn the old loop may still be sleeping; it sees
          ' IsActive true again and keeps running, so no second worker is needed.
          If BG.IsBusy = False Then BG.RunWorkerAsync()
          SetUserState(ConnectedUserState.isActive)
          Controler.UIPublic.AddEvent(Events.USER_Connect)
        End Using
      Catch ex As Exception
        Logger.LogEx(ex, MethodBase.GetCurrentMethod())
      End Try
    End Sub

    Friend Sub LogOut()
      ' Cleared before the delete so the heartbeat loop ends after its current sleep even if the
      ' delete fails.
      IsActive = False
      Try
        Using cmd As New SQLCommand
          cmd.CommandText = "DELETE _Sysevents_Users WHERE GUID='" & UserGUID & "'"
          cmd.ExecuteNonQuery(5)
          Controler.UIPublic.AddEvent(Events.USER_Disconnect)
        End Using
      Catch ex As Exception
        Logger.LogEx(ex, MethodBase.GetCurrentMethod())
      End Try
    End Sub

    Private Sub ReinitUser(sender As Object, e As DoWorkEventArgs) Handles BG.DoWork
      ' Sleeping 20 s against a 30 s window leaves about 10 s of margin. An exception skips the
      ' sleep, so a failed update is retried at once.
      While IsActive
        Try
          Using cmd As New SQLCommand
            cmd.CommandTimeout = 1
            cmd.CommandText = "UPDATE _Sysevents_Users SET DateForDelete=DATEADD(second,30,GetDate()) WHERE GUID='" & UserGUID & "'"
            cmd.ExecuteNonQuery(3)
            Thread.Sleep(20000)
          End Using
        Catch
        End Try
      End While

    End Sub

    ''' <summary>
    ''' Each get queries the database; the state is not cached in this object.
    ''' </summary>
    Public Property UserState As ConnectedUserState
      Get
        If Service.EventsGlobalUser IsNot Nothing Then
          Try
            Using cmd As New SQLCommand
              cmd.CommandText = "SELECT State FROM  _Sysevents_Users with (nolock) WHERE GUID='" & Service.EventsGlobalUser.UserGUID & "' "
              Dim sv = cmd.ExecuteScalar(5).ToString
              Dim State As Integer = NSCore.TypeExtensions.ToInt32(sv)
              ' A stored 0 maps to _NA, as do any error in the query and the case where no shared
              ' user watcher exists.
              If State = 0 Then Return ConnectedUserState._NA
              Return CType(State, ConnectedUserState)
            End Using
          Catch ex As Exception
            Logger.LogEx(ex, MethodBase.GetCurrentMethod())
            Return ConnectedUserState._NA
          End Try
        Else
          Return ConnectedUserState._NA
        End If


      End Get
      Set(value As ConnectedUserState)
        ' Writes the state first, then raises USER_StateChange. LogIn calls SetUserState directly,
        ' so logging in raises only USER_Connect.
        SetUserState(value)
        Controler.UIPublic.AddEvent(Events.USER_StateChange)
      End Set
    End Property

    Private Sub SetUserState(State As ConnectedUserState)
      Try
        Using cmd As New SQLCommand
          ' The row is located through the shared Service.EventsGlobalUser's GUID, not through
          ' this instance's field.
          cmd.CommandText = "UPDATE _Sysevents_Users SET DateStateChange=GetDate(), State=" & State & " WHERE GUID='" & Service.EventsGlobalUser.UserGUID & "' "
          cmd.ExecuteNonQuery(5)
        End Using
      Catch ex As Exception
        Logger.LogEx(ex, MethodBase.GetCurrentMethod())
      End Try
    End Sub

  End Class
  ''' <summary>
  ''' Reprezentuje hlavní, globální mechanismus služby
  ''' </summary>
  Friend Class EventsWatcherGlobal
    Private WithEvents BG As New BackgroundWorker
    ''' <summary>
    ''' Maps each event ID to the last Datum seen. It is filled with a baseline at start, so events
    ''' already in the table are not reported as new.
    ''' </summary>
    Private ControlEventsCollection As New SortedList(Of Integer, Date)
    ''' <summary>
    ''' The worker loop runs until this becomes Stoped.
    ''' </summary>
    Friend iState As SyseventsHandlerState = SyseventsHandlerState.Stoped
    Private GenEventsCount As Integer = 0
    Private IsOnline As Boolean = False
    Private BaselineLoaded As Boolean = False

    Public Sub StartControl()
      ' Only a stopped watcher starts. The baseline is read on the calling thread before the
      ' worker starts.
      If iState = SyseventsHandlerState.Stoped Then
        PopulateEvents()
        iState = SyseventsHandlerState.Activated
        BG.WorkerSupportsCancellation = True
        BG.WorkerReportsProgress = True
        ' If StopControl and StartControl happen within one 800 ms sleep, the old loop sees
        ' Activated again and continues.
        If BG.IsBusy = False Then BG.RunWorkerAsync()
        GenerateEvent_eStartHandling()
        GenerateEvent_eStateChanged(SyseventsHandlerState.Activated)
      End If
    End Sub

    Public Sub StopControl()
      Try
        ' Only sets the flag; the worker notices at its next loop check, and BG_RunWorkerCompleted
        ' then confirms Stoped.
        If iState = SyseventsHandlerState.Stoped Then Exit Sub
        iState = SyseventsHandlerState.Stoped
        GenerateEvent_eStopHandling()
        GenerateEvent_eStateChanged(SyseventsHandlerState.Stoped)
      Catch
      End Try
    End Sub

    Private Sub PopulateEvents()
      Try
        Using cmd As New SQLCommand
          cmd.CommandText = "SELECT Datum, ID_Event  FROM _Sysevents with (nolock) "
          Dim odr As SqlDataReader = cmd.ExecuteReader
          While odr.Read
            ' Duplicate IDs keep the first Datum read; an unparseable ID becomes key -1.
            If Not ControlEventsCollection.ContainsKey(NSCore.TypeExtensions.ToInt32(odr("ID_Event").ToString, -1)) Then
              ControlEventsCollection.Add(NSCore.TypeExtensions.ToInt32(odr("ID_Event").ToString, -1), CType(odr("Datum"), Date))
            End If
          End While
          odr.Close()
          ' Set only after a complete read; otherwise BG_DoWork retries PopulateEvents every 800
          ' ms before any polling.
          BaselineLoaded = True
        End Using
      Catch

      End Try

    End Sub


    ''' <summary>
    ''' Runs on the worker thread and is the only code that touches ControlEventsCollection while
    ''' running; results leave only through ReportProgress.
    ''' </summary>
    Private Sub BG_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BG.DoWork
      While Not iState = SyseventsHandlerState.Stoped
        If Not BaselineLoaded Then
          PopulateEvents()
          Thread.Sleep(800)
          Continue While
        End If
        Try
          Using cmd As New SQLCommand
            cmd.CommandText = "SELECT Datum,ID_Event,UsersDestination FROM _Sysevents with (nolock) "
            Dim odr As SqlDataReader = cmd.ExecuteReader
            While odr.Read
              If ControlEventsCollection.ContainsKey(NSCore.TypeExtensions.ToInt32(odr("ID_Event").ToString, -1)) Then
                Try
                  ' Example: stored 10:00:00, row now 10:00:05, so the entry is replaced and
                  ' reported. An equal or older Datum reports nothing.
                  If Me.ToDate(CDate(odr("Datum"))) > ControlEventsCollection.Item(NSCore.TypeExtensions.ToInt32(odr("ID_Event").ToString, -1)) Then
                    ControlEventsCollection.Remove(NSCore.TypeExtensions.ToInt32(odr("ID_Event").ToString, -1))
                    ControlEventsCollection.Add(NSCore.TypeExtensions.ToInt32(odr("ID_Event").ToString, -1), CType(odr("Datum"), Date))
                    ' An empty UsersDestination means all users. Matching "#ID#" with both
                    ' delimiters means "#3##12#" matches user 12 but not user 1.
                    If odr("UsersDestination").ToString.Trim = "" Then
                      BG.ReportProgress(0, New EventInfo(CType(odr("ID_Event"), Events), EventReceiveType.ForAllUsers))
                    ElseIf odr("UsersDestination").ToString.Trim.Contains("#" & Session.Info.User.ID & "#") Then
                      BG.ReportProgress(0, New EventInfo(CType(odr("ID_Event"), Events), EventReceiveType.ForThisUser))
                    Else
                      BG.ReportProgress(0, New EventInfo(CType(odr("ID_Event"), Events), EventReceiveType.NotForThisUser))
                    End If
                  End If
                  ' Skips the new-ID handling below, which only runs for IDs not yet in the list.
                  Continue While
                Catch
                  ' If the comparison or replacement fails, the row is re-added when possible and
                  ' reported for all users.
                  Try
                    ControlEventsCollection.Add(NSCore.TypeExtensions.ToInt32(odr("ID_Event").ToString, -1), CType(odr("Datum"), Date))
                  Catch es As Exception
                  End Try
                  BG.ReportProgress(0, New EventInfo(CType(odr("ID_Event"), Events), EventReceiveType.ForAllUsers))
                  Continue While
                End Try
              End If
              ' An ID first seen after the baseline is recorded and reported ForAllUsers, whatever
              ' its UsersDestination holds.
              Try
                ControlEventsCollection.Add(NSCore.TypeExtensions.ToInt32(odr("ID_Event").ToString, -1), CType(odr("Datum"), Date))
              Catch es As Exception
              End Try
              BG.ReportProgress(0, New EventInfo(CType(odr("ID_Event"), Events), EventReceiveType.ForAllUsers))
            End While
            odr.Close()
          End Using
          ' _SYSTEMONLINE and _SYSTEMOFFLINE are raised only on transitions, the online one after
          ' the first full successful poll.
          If IsOnline = False Then
            BG.ReportProgress(0, New EventInfo(Events._SYSTEMONLINE, EventReceiveType.ForAllUsers))
            IsOnline = True
          End If
        Catch
          If IsOnline Then
            BG.ReportProgress(0, New EventInfo(Events._SYSTEMOFFLINE, EventReceiveType.ForAllUsers))
            IsOnline = False
          End If
        End Try
        ' The poll interval, and also the longest delay before a stop request is noticed.
        Thread.Sleep(800)
      End While
    End Sub


    ''' <summary>
    ''' BackgroundWorker raises this through the synchronization context captured at RunWorkerAsync,
    ''' so handlers of eEventHandled run there rather than on the worker thread.
    ''' </summary>
    Private Sub BG_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BG.ProgressChanged
      If Not e.UserState Is Nothing Then
        Dim info As EventInfo = CType(e.UserState, EventInfo)
        ' Counts only events with a positive ID, so the online and offline signals are counted
        ' only if their values are positive.
        If info.IDEvent > 0 Then GenEventsCount += 1
        ' Configuration is reloaded for events meant for everyone or for this user, and skipped
        ' when another user is targeted.
        If info.IDEvent = Events._ConfigurationChanged And info.IDType <> EventReceiveType.NotForThisUser Then
          ConfigurationRepository.ReloadConfiguration()
        End If
        GenerateEvent_eEventHandled(info.IDEvent, info.IDType)

      End If
    End Sub

    Private Sub BG_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BG.RunWorkerCompleted
      ' Marks the watcher stopped whenever the loop exits, so StartControl can run it again.
      iState = SyseventsHandlerState.Stoped
    End Sub

    Private Class EventInfo
      Public Property IDEvent As Events = Events.UnknownEvent_
      Public Property IDType As EventReceiveType = EventReceiveType.ForAllUsers

      Public Sub New(IDEvent As Events, IDType As EventReceiveType)
        Me.IDEvent = IDEvent
        Me.IDType = IDType
      End Sub

    End Class

    ''' <summary>
    ''' Provede signalizace události
    ''' </summary>
    ''' <param name="EventID">Typ události</param>
    Public Sub AddEvent(EventID As Events, AsyncSave As Boolean)
      ' The constructor does all the work; the object is not kept.
      Dim addear As New AddEventAsync(EventID, AsyncSave)
    End Sub

    ''' <summary>
    ''' Provede signalizace události
    ''' </summary>
    ''' <param name="EventID">Jednoznačný ID identifikátor události</param>
    ''' <param name="Users">Seznam uživatelů, kterých se bude událost týkat</param>
    Public Sub AddEvent(EventID As Events, Users As List(Of Int32), AsyncSave As Boolean)
      Dim addear As New AddEventAsync(EventID, Users, AsyncSave)
    End Sub

#Region "Events"

    Public Event eEventHandled(IDEvent As Events, ReceiveType As EventReceiveType)
    Friend Sub GenerateEvent_eEventHandled(IDEvent As Int32, ReceiveType As EventReceiveType)
      RaiseEvent eEventHandled(CType(IDEvent, Events), ReceiveType)
    End Sub
    Public Event eStartHandling()
    Friend Sub GenerateEvent_eStartHandling()
      RaiseEvent eStartHandling()
    End Sub
    Public Event eStopHandling()
    Friend Sub GenerateEvent_eStopHandling()
      RaiseEvent eStopHandling()
    End Sub
    Public Event eStateChanged(State As SyseventsHandlerState)
    Friend Sub GenerateEvent_eStateChanged(State As SyseventsHandlerState)
      RaiseEvent eStateChanged(State)
    End Sub
#End Region


    Private Class AddEventAsync
      Private EventThread As Thread
      Dim Users As New List(Of Int32)
      Dim EventID As Events = Events.UnknownEvent_

      Public Sub New(EventID As Events, AsyncSave As Boolean)
        Me.EventID = EventID
        ' Nothing marks the all-users path; SaveEventForAll never reads it.
        Users = Nothing
        If AsyncSave Then
          EventThread = New Thread(AddressOf SaveEventForAll)
          EventThread.Start()
        Else
          SaveEventForAll()
        End If

      End Sub

      Public Sub New(EventID As Events, Users As List(Of Int32), AsyncSave As Boolean)
        Me.EventID = EventID
        Me.Users = Users
        If AsyncSave Then
          EventThread = New Thread(AddressOf SaveEventWithUsers)
          EventThread.Start()
        Else
          SaveEventWithUsers()
        End If
      End Sub


      Private Sub SaveEventForAll()
        Try


          Using cmd As New SQLCommand
            cmd.CommandTimeout = 2
            ' Does nothing if _Sysevents_Skip lists this ID or -1000. If exactly one row exists it
            ' bumps Datum and counter and clears UsersDestination; with no row it inserts one. A
            ' newer Datum is what polling clients detect.
            cmd.CommandText = " IF NOT Exists (SELECT IDEvent FROM _Sysevents_Skip WHERE IDEvent in (" & CInt(EventID) & ",-1000)) BEGIN" & vbTab & "IF isnull((SELECT count(ID_Event) FROM _Sysevents WHERE ID_Event=" & CInt(EventID) & "),0)=1 BEGIN UPDATE _Sysevents SET Datum=GetDate(), counter=isnull(counter,0)+1, UsersDestination='' WHERE ID_Event=" & CInt(EventID) & " END IF isnull((SELECT count(ID_Event) FROM _Sysevents WHERE ID_Event=" & CInt(EventID) & "),0)=0 BEGIN INSERT INTO _Sysevents(ID_Event,Datum,UsersDestination,counter) Values (" & CInt(EventID) & ",GetDate(),'',1) END END   "
            cmd.ExecuteNonQuery(5)
          End Using
        Catch
        End Try
      End Sub

      Private Sub SaveEventWithUsers()
        Dim UsersDestinationStr As String = ""
        ' Example: users {3, 12} give "#3##12#", the format EventsWatcherGlobal matches against.
        For Each u As Integer In Users
          UsersDestinationStr += "#" & u & "#"
        Next
        ' A list longer than 100 characters is dropped, and watchers then treat the event as meant
        ' for all users.
        If UsersDestinationStr.Length > 100 Then UsersDestinationStr = ""
        Try
          Using cmd As New SQLCommand
            cmd.CommandTimeout = 2
            cmd.CommandText = "IF NOT Exists (SELECT IDEvent FROM _Sysevents_Skip WHERE IDEvent in (" & CInt(EventID) & ",-1000)) BEGIN" & vbTab & "IF isnull((SELECT count(ID_Event) FROM _Sysevents WHERE ID_Event=" & CInt(EventID) & "),0)=1 BEGIN UPDATE _Sysevents SET Datum=GetDate(), counter=isnull(counter,0)+1, UsersDestination='" & UsersDestinationStr & "' WHERE ID_Event=" & CInt(EventID) & " END IF isnull((SELECT count(ID_Event) FROM _Sysevents WHERE ID_Event=" & CInt(EventID) & "),0)=0 BEGIN INSERT INTO _Sysevents(ID_Event,Datum,UsersDestination,counter) Values (" & CInt(EventID) & ",GetDate(),'" & UsersDestinationStr & "',1) END END   "
            cmd.ExecuteNonQuery(5)
          End Using
        Catch
        End Try
        ' Me.Users refers to the caller's list, so this empties the list the caller passed in.
        Users.Clear()
      End Sub
    End Class

  End Class
  ''' <summary>
  ''' Reprezentuje privátní globální mechanismus služby
  ''' </summary>
  Friend Class EventsWatcherPrivate
    ''' <summary>
    ''' Start and stop only flip this flag; nothing here polls or reads it.
    ''' </summary>
    Friend iState As SyseventsHandlerState = SyseventsHandlerState.Stoped
    Private GenEventsCount As Integer = 0
    Private IsOnline As Boolean = False

    Public Sub StartControl()
      iState = SyseventsHandlerState.Activated
    End Sub

    Public Sub StopControl()
      iState = SyseventsHandlerState.Stoped
    End Sub


#Region "Events"

    Friend Event NewPrivateEvent(IDEvent As EventsPrivate, EventText As String)
    ''' <summary>
    ''' Raises synchronously on the caller's thread.
    ''' </summary>
    Public Sub GenerateEvent_NewPrivateEvent(IDEvent As EventsPrivate, EventText As String)
      RaiseEvent NewPrivateEvent(IDEvent, EventText)
    End Sub

    Friend Event NewGlobalSettingChangeEvent()
    Public Sub GenerateEvent_NewGlobalSettingChangeEvent()
      RaiseEvent NewGlobalSettingChangeEvent()
    End Sub

    Friend Event AddEventListChange(ListHandle As String)
    Public Sub GenerateEvent_AddEventListChange(ListHandle As String)
      RaiseEvent AddEventListChange(ListHandle)
    End Sub
#End Region

  End Class

End Class

End Namespace
