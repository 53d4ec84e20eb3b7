' Reads and writes single task rows of PROJECT_Items, and the per-user rows of PROJECT_Items_Team
' that hang off them, with each member building and running its own SQLCommand. Create inserts a
' bare row through Database.Table.AddRow and then fills its columns with one UPDATE, removing the
' row again through Delete if that step fails. The lifecycle calls TaskStart, TaskFinish,
' TaskPublish, CancelTask, UserTeamItemStart and UserTeamItemFinish guard their UPDATEs so a date
' is stamped only the first time, and several chain into TaskStart so that reaching a later stage
' also marks the task started. UpdateStatusByUser derives IDState from the payment flags, the
' newest note and the closed flags, then writes it through TaskStatus. Almost every member logs
' exceptions through Errors.Logger and returns a fallback instead of throwing, and many queue a
' ProjectTaskChanged event through Beacon.Controler.UIPrivate.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Projects.Project

Namespace Projects.Scheduller

    ''' <summary>
    ''' Holds only Shared members besides the nested TaskRealizationInfo class and
    ''' UserTeamItemStates enum, so nothing is cached between calls and every read goes back to the
    ''' database.
    ''' </summary>
    Public Class ProjectItem

        ''' <summary>
        ''' Returns the new row ID, or -1 when anything fails. IDCountry and ChargeIDCurrency are
        ''' not parameters; both are looked up from the partner once, at creation time. Later
        ''' changes to the partner therefore do not reach existing tasks.
        ''' </summary>
        Public Shared Function Create(IDPartner As Integer, IDPartnerUser As Integer, IDSupervisor As Integer, IDType As Integer, IDGroup As Integer, Priority As Integer, Subject As String, Description As String, PlanedHours As Double, IDCRMItem As Integer, IDProject As Integer, ByVal IDPredecessor As Integer) As Integer
            ' The -1 start value lets the Catch block tell whether AddRow got as far as creating a
            ' row. If AddRow itself throws, ID is still -1 and nothing is deleted.
            Dim ID As Integer = -1
            Try
                ' AddRow inserts an empty row first, and the UPDATE below fills it. For a short
                ' time the row exists with its columns unset, which is why a failed UPDATE has to
                ' be undone in the Catch block.
                ID = CInt(Database.Table.AddRow("PROJECT_Items"))
                Using SQL As New SQLCommand
                    ' PlanedHours is formatted with the invariant culture so the decimal separator
                    ' is always a dot. For example, 2.5 is written as 2.5 and not as 2,5, which
                    ' the UPDATE would read as two separate values. New tasks start with one day
                    ' of duration, no planned dates, every start, finish, cancel, reject and
                    ' charge flag cleared, ViewInEvents=1, and IDUserChanged and IDTemplateItem at
                    ' -1. IDUserCreated comes from the current session user.
                    SQL.CommandText = "" & _
                        "UPDATE      PROJECT_Items " & _
                        "SET         IsProject=0, " & _
                        "            Duration_Days= " & 1 & ", " & _
                        "            Duration_Hours=" & 0 & ", " & _
                        "            PlanedDate_Start=NULL, " & _
                        "            PlanedDate_Finish=NULL, " & _
                        "            PlanedHours=" & PlanedHours.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & _
                        vbTab & vbTab & vbTab & " IDSupervisor=" & IDSupervisor & ", " & _
                        "            IDPredecessor=" & IDPredecessor & ", " & _
                        "            IDTemplateItem=" & -1 & ", " & _
                        "            DependentOnThirdParty=" & 0 & " , " & _
                        "            TaskName='" + Utils.Strings.CorrectSQLString(Subject, 50) + "', " & _
                        "            TaskStarted=0, " & _
                        "            TaskStartedDate=NULL, " & _
                        "            TaskFinished=0, " & _
                        "            TaskFinishedDate=NULL, " & _
                        "            TaskCancelled=0, " & _
                        "            TaskCancelledDate=NULL, " & _
                        "            TaskCancelledReason='', " & _
                        "            TaskRejected=0, " & _
                        "            TaskRejectedDate=NULL, " & _
                        "            TaskRejectedReason='', " & _
                        "            Description='" + Utils.Strings.CorrectSQLString(Description, 4000) + "', " & _
                        "            Priority=" & Priority & ", " & _
                        "            IDUserCreated=" & Session.Info.User.ID & ", " & _
                        "            CreatedDate = GetDate() , " & _
                        vbTab & vbTab & vbTab & " IDProject=" & IDProject & ", " & _
                        "             IDUserChanged=" & -1 & ", " & _
                        "            IDPartner=" & IDPartner & ", " & _
                        "            IDPartnerUser=" & IDPartnerUser & ", " & _
                        vbTab & vbTab & vbTab & " IDType=" & IDType & ", " & _
                        vbTab & vbTab & vbTab & " IDGroup=" & IDGroup & ", " & _
                        vbTab & vbTab & vbTab & " IDCountry=" & Partners.Partner.IDCountry(IDPartner) & ", " & _
                        "            ChangedDate=GetDate() , " & _
                        "            ViewInEvents=1, " & _
                        "            EventDate=NULL, " & _
                        "            IsCharged=0, " & _
                        "            ChargePerHour=0.00, " & _
                        "            ChargeTotal=0.00, " & _
                        "            ChargeConfirmed=0, " & _
                        "            ChargeConfirmedDate=NULL, " & _
                        "            ChargeFinished=0, " & _
                        "            ChargeFinishedDate=NULL, " & _
                        vbTab & vbTab & vbTab & " ChargeIDCurrency=" & CType(Partners.Partner.IDCurrency(IDPartner), Integer) & ", " & _
                        vbTab & vbTab & vbTab & " IDCRMItem=" & IDCRMItem & " " & _
                        "WHERE       ID=" & ID

                    ' ExecuteNonQuery is called without an argument here, unlike the property
                    ' setters further down that pass a number to it.
                    SQL.ExecuteNonQuery()
                End Using
                ' Returning inside Using and Try still runs the Finally block, so the
                ' ProjectTaskChanged event is queued on success as well.
                Return ID
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                ' Delete removes the half-filled row together with its recurrence, pin, recipient,
                ' team and product rows. Delete raises its own ProjectTaskChanged event, and then
                ' the Finally block below raises a second one.
                If ID > 0 Then Delete(ID)
                Return -1
            Finally
                ' Runs on both the success path and the failure path, so listeners are told about
                ' a change even when Create returns -1.
                Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
            End Try
        End Function

        ''' <summary>
        ''' Asks the database function dbo.fn_PROJECT_TaskProcessingState for the task and casts its
        ''' integer result to TaskProcessingStates. -1 is passed to ScalarInt32, and any exception
        ''' yields TaskProcessingStates._notset.
        ''' </summary>
        Shared ReadOnly Property ProcessingState(ID As Integer) As TaskProcessingStates
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT dbo.fn_PROJECT_TaskProcessingState(" & ID & ")"
                        Return CType(SQL.ScalarInt32(-1), TaskProcessingStates)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return TaskProcessingStates._notset
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The getter reads the flag with isnull so a NULL column counts as False. The setter keeps
        ''' ChargeFinishedDate consistent with the flag: it is stamped when the flag is raised and
        ''' cleared when it is lowered.
        ''' </summary>
        Public Shared Property ChargeFinished(ID As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT " & _
                        "     isnull(ChargeFinished,0) as ChargeFinished " & _
                        "FROM        PROJECT_Items with (nolock) " & _
                        "WHERE       ID=" & ID
                        Return SQL.ExecuteScalar(2).ToString.ToBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Get
            Set(ByVal value As Boolean)
                Try
                    Using SQL As New SQLCommand
                        If value = True Then
                            ' The CASE keeps an existing ChargeFinishedDate. Setting True twice
                            ' therefore leaves the first finish date in place instead of moving it
                            ' to the time of the second call.
                            SQL.CommandText = "UPDATE      PROJECT_Items " & _
                            "SET         ChargeFinished=1, " & _
                            "            ChargeFinishedDate = (CASE WHEN ChargeFinishedDate is NULL THEN GetDate() ELSE ChargeFinishedDate END) " & _
                            "WHERE       ID=" & ID
                        Else
                            ' Clearing the flag also clears the date, so a later True stamps a
                            ' fresh date through the CASE above.
                            SQL.CommandText = "UPDATE      PROJECT_Items " & _
                            "SET         ChargeFinished=0, " & _
                            "            ChargeFinishedDate = null " & _
                            "WHERE       ID=" & ID
                        End If
                        SQL.ExecuteNonQuery(2)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Returns whatever ScalarDate produces for the column, with Nothing passed as its
        ''' argument. On an exception it returns a default Date instead, so callers can receive
        ''' either a Date or Nothing and have to handle both.
        ''' </summary>
        Public Shared Property PlanedDateStart(ID As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT      PlanedDate_Start  " & _
                        "FROM        PROJECT_Items with (nolock) " & _
                        "WHERE       ID=" & ID
                        Return SQL.ScalarDate(Nothing)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return New Date
                End Try
            End Get
            Set(ByVal value As Object)
                Try
                    Using SQL As New SQLCommand
                        ' The start date goes through Utils.DateTime.ToSQLDate with False as its
                        ' second argument. PlanedDateFinish calls the same helper with True and
                        ' "Null", so the two columns are converted with different options.
                        SQL.CommandText = "UPDATE      PROJECT_Items " & _
                        "SET         PlanedDate_Start = " & Utils.DateTime.ToSQLDate(value, False) & " " & _
                        "WHERE       ID=" & ID
                        SQL.ExecuteNonQuery(2)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Works like PlanedDateStart, but against PlanedDate_Finish. The getter's exception
        ''' fallback is also a default Date and not Nothing.
        ''' </summary>
        Public Shared Property PlanedDateFinish(ID As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT      PlanedDate_Finish  " & _
                        "FROM        PROJECT_Items with (nolock) " & _
                        "WHERE       ID=" & ID
                        Return SQL.ScalarDate(Nothing)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return New Date
                End Try
            End Get
            Set(ByVal value As Object)
                Try
                    Using SQL As New SQLCommand
                        ' "Null" is passed to ToSQLDate as a third argument. Keep the arguments as
                        ' they are when copying this pattern to the start-date setter, because the
                        ' two setters deliberately differ here.
                        SQL.CommandText = "UPDATE      PROJECT_Items " & _
                        "SET         PlanedDate_Finish = " & Utils.DateTime.ToSQLDate(value, True, "Null") & " " & _
                        "WHERE       ID=" & ID
                        SQL.ExecuteNonQuery(2)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Recomputes IDState from four inputs: the current state, whether the newest UKOL note
        ''' waits for the partner, and the IsCharged and ChargeConfirmed flags. A closed task,
        ''' meaning finished, rejected or cancelled, always ends as IsClosed. The Changed argument
        ''' is not read anywhere in the body. CancelTask calls this right after cancelling so the
        ''' state follows the closed flags.
        ''' </summary>
        Public Shared Sub UpdateStatusByUser(ID As Integer, Changed As Boolean)
            'get current status
            Dim CurrentStatus As TasktStates = TaskStatus(ID)

            Dim NewStatus As TasktStates = TasktStates._NA

            ' Looks only at the newest note, ordered by Datum, of document type UKOL attached to
            ' this task. Older notes that waited for the partner no longer count once a newer note
            ' exists.
            Dim LastCreatedItemWaitForCustomer As Boolean = LastItemRequirePartnerResponse(ID, DMS.AttachmentDocuments.UKOL)

            Dim PaymentRequired As Boolean = ProjectItem.PaymentRequired(ID)
            Dim PaymentConfirmed As Boolean = ProjectItem.PaymentConfirmed(ID)

            Dim IsClosed As Boolean = ProjectItem.IsClosed(ID)

            'neplacena faktura
            'če se odda bilo kaj od multiselectxxx, neplaceno faktura
            If PaymentRequired = True And PaymentConfirmed = False And LastCreatedItemWaitForCustomer = True Then
                NewStatus = TasktStates.IsWaitingForCustomerPaymentConfirmation

            ElseIf PaymentRequired = True And PaymentConfirmed = False And LastCreatedItemWaitForCustomer = False Then
                NewStatus = TasktStates.IsWaitingForCustomerPaymentConfirmation

                'placana faktura
            ElseIf PaymentRequired = True And PaymentConfirmed = True And LastCreatedItemWaitForCustomer = True Then
                NewStatus = TasktStates.IsWaitingForCustomerInteraction

                'brez placila, katere koli elementi kakor zahtevo,ponudba,txt
            ElseIf PaymentRequired = False And LastCreatedItemWaitForCustomer = True Then
                NewStatus = TasktStates.IsWaitingForCustomerInteraction

                'placana faktura, zadn element ni od multiselectxxxx tipa
            ElseIf PaymentRequired = True And PaymentConfirmed = True And LastCreatedItemWaitForCustomer = False And CurrentStatus = TasktStates.IsWaitingForCustomerPaymentConfirmation Then
                NewStatus = TasktStates.IsPaymentConfirmed

            ElseIf PaymentRequired = True And PaymentConfirmed = True And LastCreatedItemWaitForCustomer = False And CurrentStatus <> TasktStates.IsWaitingForCustomerInteraction Then
                NewStatus = TasktStates.InProgress
            End If

            ' Applied after the payment rules so closing overrides every payment or waiting state
            ' computed above.
            If IsClosed Then NewStatus = TasktStates.IsClosed

            ' Covers the remaining combinations. For example, an uncharged task whose last note
            ' does not wait for the partner ends here and becomes InProgress.
            If NewStatus = TasktStates._NA Then NewStatus = TasktStates.InProgress

            ' Writing through TaskStatus also updates StateChangeDate when the value differs, and
            ' it queues a ProjectTaskChanged event.
            TaskStatus(ID) = NewStatus
        End Sub

        ''' <summary>
        ''' The getter maps a NULL IDState to 0 before casting. It falls back to TasktStates.IsNew
        ''' on an exception.
        ''' </summary>
        Shared Property TaskStatus(ID As Integer) As TasktStates
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(IDState,0) FROM  PROJECT_Items WHERE  ID=" & ID
                        Return CType(SQL.ScalarInt32(-1), TasktStates)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return TasktStates.IsNew
                End Try
            End Get
            Set(ByVal value As TasktStates)
                Try
                    Using SQL As New SQLCommand
                        ' SQL Server evaluates every SET expression against the row as it was
                        ' before the UPDATE, so the CASE compares the new value with the old
                        ' IDState. Writing InProgress over InProgress keeps the old
                        ' StateChangeDate, while a change to IsClosed stamps the current time.
                        SQL.CommandText = "UPDATE PROJECT_Items " & _
                            "SET IDState=" & CInt(value) & ", " & _
                            "StateChangeDate = (CASE WHEN IDState IS NULL OR IDState != " & CInt(value) & " THEN GetDate() ELSE StateChangeDate END) " & _
                            "WHERE  ID=" & ID
                        SQL.ExecuteNonQuery()
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Finally
                    Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Typ selects the document type in POZNAMKY (the only caller here passes UKOL). "Top 1"
        ''' with "Datum desc" picks the newest note. A NULL WaitForPartner is read as 0.
        ''' </summary>
        Shared ReadOnly Property LastItemRequirePartnerResponse(ID As Integer, Typ As DMS.AttachmentDocuments) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT Top 1 isnull(WaitForPartner,0) as WaitForPartner " & _
                        "FROM  POZNAMKY  WHERE     ID_Doklad=" & ID & " AND " & _
                        vbTab & vbTab & vbTab & "ID_Typ=" & CInt(Typ) & " ORDER BY  POZNAMKY.Datum desc "
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Reads the same IsCharged column as the IsCharged property. It is kept read-only for the
        ''' payment logic in UpdateStatusByUser, and a NULL column counts as not charged.
        ''' </summary>
        Shared ReadOnly Property PaymentRequired(ID As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(IsCharged,0) FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Get
        End Property

        ''' <summary>
        ''' A NULL ChargeConfirmed is read as 0, so an unconfirmed charge and an unset column look
        ''' the same to UpdateStatusByUser.
        ''' </summary>
        Shared ReadOnly Property PaymentConfirmed(ID As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(ChargeConfirmed,0) FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Get
        End Property


        ''' <summary>
        ''' A NULL supervisor is returned as -1, the same value used for failures, so callers cannot
        ''' tell the two apart.
        ''' </summary>
        Shared ReadOnly Property IDSupervisor(ID As Integer) As Integer
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(IDSupervisor,-1) FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarInt32(-1)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Like IDSupervisor, this returns -1 both for a NULL partner and for an exception.
        ''' </summary>
        Shared ReadOnly Property IDPartner(ID As Integer) As Integer
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(IDPartner,-1) FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarInt32(-1)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The setter writes 1 or 0 explicitly, so after a write the column is never NULL. The
        ''' getter still treats NULL as False for rows that were never written.
        ''' </summary>
        Public Shared Property IsCharged(ID As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(IsCharged,0) FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Get
            Set(ByVal value As Boolean)
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "UPDATE PROJECT_Items " & _
                            "SET IsCharged=" & If(value = True, 1, 0) & " " & _
                            "WHERE  ID=" & ID
                        SQL.ExecuteNonQuery(2)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Despite its name, this property returns the IDGroup column, with -1 for NULL. Category
        ''' returns IDType instead.
        ''' </summary>
        Shared ReadOnly Property Type(ID As Integer) As Integer
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(IDGroup,-1) FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarInt32(-1)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Reads and writes the IDType column. The setter passes 3 to ExecuteNonQuery, where the
        ''' other setters in this class pass 2.
        ''' </summary>
        Shared Property Category(ID As Integer) As Integer
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(IDType,-1) FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarInt32(-1)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return -1
                End Try
            End Get
            Set(ByVal value As Integer)
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "UPDATE PROJECT_Items " & _
                            "SET IDType=" & value & " " & _
                            "WHERE  ID=" & ID
                        SQL.ExecuteNonQuery(3)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Set
        End Property


        ''' <summary>
        ''' Returns -1 when IDProject is NULL. IsProjectItem relies on this value being greater than
        ''' zero for real projects.
        ''' </summary>
        Shared ReadOnly Property IDProject(ID As Integer) As Integer
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(IDProject,-1) FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarInt32(-1)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Reads the raw TaskStarted column without isnull, so a NULL value reaches ScalarBoolean
        ''' unchanged.
        ''' </summary>
        Shared ReadOnly Property TaskStarted(IDTask As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT TaskStarted  FROM  PROJECT_Items  WHERE  ID=" & IDTask
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The isnull(TaskStarted,0)=0 guard makes repeated calls harmless: TaskStartedDate keeps
        ''' the first start time. TaskFinish, TaskPublish and UserTeamItemStart all call this, so
        ''' any of them also marks the task started.
        ''' </summary>
        Public Shared Sub TaskStart(IDTask As Integer)
            Try
                Using SQL As New SQLCommand
                    SQL.CommandText = "UPDATE" & vbTab & "PROJECT_Items  SET TaskStarted=1, TaskStartedDate = GetDate() WHERE  isnull(TaskStarted,0) = 0 AND ID=" & IDTask
                    SQL.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Finally
                Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
            End Try
        End Sub

        ''' <summary>
        ''' Besides reading the flag, this getter queues a ProjectTaskChanged event in its Finally
        ''' block, so even a plain read notifies listeners.
        ''' </summary>
        Shared ReadOnly Property TaskFinished(IDTask As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT TaskFinished  FROM  PROJECT_Items  WHERE  ID=" & IDTask
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                Finally
                    Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
                End Try
            End Get
        End Property


        ''' <summary>
        ''' A NULL TaskPublishRequired counts as False. Like the neighbouring getters, every read
        ''' also queues a ProjectTaskChanged event.
        ''' </summary>
        Shared ReadOnly Property TaskPublishRequired(IDTask As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(TaskPublishRequired,0)  FROM  PROJECT_Items  WHERE  ID=" & IDTask
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                Finally
                    Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' A NULL TaskPublished counts as False. DatePublished returns the matching date only while
        ''' this flag is 1.
        ''' </summary>
        Shared ReadOnly Property TaskPublished(IDTask As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(TaskPublished,0)  FROM  PROJECT_Items  WHERE  ID=" & IDTask
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                Finally
                    Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
                End Try
            End Get
        End Property


        ''' <summary>
        ''' Plain holder for the planned-hour totals of one task's team. TaskInfo fills it, and
        ''' PercentFinished turns the totals into a percentage.
        ''' </summary>
        Class TaskRealizationInfo

            ''' <summary>
            ''' -1 until the constructor assigns the task ID passed to TaskInfo.
            ''' </summary>
            Private _ID As Integer = -1
            Public Property ID() As Integer
                Get
                    Return _ID
                End Get
                Set(ByVal value As Integer)
                    _ID = value
                End Set
            End Property

            ''' <summary>
            ''' The hours are explicitly reset to 0. If TaskInfo fails before filling them,
            ''' PercentFinished sees HourTotal=0 and reports 100.
            ''' </summary>
            Public Sub New(ID As Integer)
                HourTotal = 0
                HourFinished = 0
                Me.ID = ID
            End Sub

            ''' <summary>
            ''' Sum of PlanedHours over all team rows of the task.
            ''' </summary>
            Private _HourTotal As Double
            Public Property HourTotal() As Double
                Get
                    Return _HourTotal
                End Get
                Set(ByVal value As Double)
                    _HourTotal = value
                End Set
            End Property

            ''' <summary>
            ''' Sum of PlanedHours over only those team rows that have both Started and Finished
            ''' set.
            ''' </summary>
            Private _HourFinished As Double
            Public Property HourFinished() As Double
                Get
                    Return _HourFinished
                End Get
                Set(ByVal value As Double)
                    _HourFinished = value
                End Set
            End Property

            ''' <summary>
            ''' Works out HourFinished as a share of HourTotal, capped at 100. For example, 3 of 8
            ''' hours gives 37.5, which CInt rounds to 38 using banker's rounding. A total of 0 or
            ''' less returns 100 rather than dividing by zero, and more finished than planned hours
            ''' is capped at 100.
            ''' </summary>
            ReadOnly Property PercentFinished As Integer
                Get
                    If HourTotal > 0 Then
                        Dim x As Double = (100 / HourTotal) * HourFinished
                        If x <= 100 Then
                            Return CInt(x)
                        Else
                            Return 100
                        End If
                    Else
                        Return 100
                    End If
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Builds a TaskRealizationInfo from the task's PROJECT_Items_Team rows. On any exception
        ''' the partly filled or zeroed result is still returned, after being logged.
        ''' </summary>
        Shared ReadOnly Property TaskInfo(IDTask As Integer) As TaskRealizationInfo
            Get
                Dim Result As New TaskRealizationInfo(IDTask)
                Try
                    Using SQL As New SQLCommand
                        Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                        ' The inner JOIN on PROJECT_Items_Team keeps only users who are on this
                        ' task's team. The WHERE admits active, unarchived users and anyone listed
                        ' on the team, and PlanedHours is read with isnull so a missing value
                        ' counts as 0.00.
                        SQL.CommandText = "SELECT" & vbTab & vbTab & "v_UZIVATELE_Jmeno.ID, " & _
                        vbTab & vbTab & vbTab & "CASE WHEN Team.IDUser is not null THEN 1 ELSE 0 END as Active, " & _
                        vbTab & vbTab & vbTab & "v_UZIVATELE_Jmeno.Uzivatel, " & _
                        vbTab & vbTab & vbTab & "Team.Description as Description, " & _
                        vbTab & vbTab & vbTab & "isnull(Team.PlanedHours,0.00) as PlanedHours, " & _
                        vbTab & vbTab & vbTab & "Team.Started as Started, " & _
                        vbTab & vbTab & vbTab & "Team.Finished as Finished " & _
                        "FROM" & vbTab & vbTab & "v_UZIVATELE_Jmeno " & _
                        vbTab & vbTab & vbTab & "JOIN " & _
                        vbTab & vbTab & vbTab & "PROJECT_Items_Team Team on Team.IDUser=v_UZIVATELE_Jmeno.ID AND Team.IDTaskItem=" & IDTask & " " & _
                        "WHERE" & vbTab & vbTab & "(v_UZIVATELE_Jmeno.Je_Uzivatel=1 AND " & _
                        vbTab & vbTab & vbTab & "v_UZIVATELE_Jmeno.Je_Archivovan=0) " & _
                        vbTab & vbTab & vbTab & "OR v_UZIVATELE_Jmeno.ID in (SELECT IDUser FROM PROJECT_Items_Team WHERE IDTaskItem=" & IDTask & " ) " & _
                        "ORDER BY" & vbTab & "v_UZIVATELE_Jmeno.Uzivatel "
                        ' Worked example: members with 4 and 6 planned hours, where only the first
                        ' has both Started and Finished set, give TotalHours 10 and TotalHoursPart
                        ' 4. That makes PercentFinished 40.
                        Dim TotalHours As Double = 0
                        Dim TotalHoursPart As Double = 0
                        dr = SQL.ExecuteReader
                        Do While dr.Read
                            TotalHours += Double.Parse(dr.Item("PlanedHours").ToString.Trim)
                            ' A member who has started but not finished adds to the total only, so
                            ' the percentage moves only when a member's Finished is set.
                            If dr.Item("Started") IsNot DBNull.Value And dr.Item("Finished") IsNot DBNull.Value Then
                                TotalHoursPart += Double.Parse(dr.Item("PlanedHours").ToString.Trim)
                            End If
                        Loop
                        ' The reader is closed before the totals are copied, and the Using block
                        ' then disposes the command.
                        dr.Close()

                        Result.HourTotal = TotalHours
                        Result.HourFinished = TotalHoursPart
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
                Return Result
            End Get
        End Property

        ''' <summary>
        ''' Finishes without a version, which stores an empty TaskPublishedVersion.
        ''' </summary>
        Public Shared Sub TaskFinish(IDTask As Integer)
            TaskFinish(IDTask, "")
        End Sub
        ''' <summary>
        ''' The isnull(TaskFinished,0)=0 guard means only the first call stamps TaskFinishedDate and
        ''' stores Version, which is passed to CorrectSQLString with a limit of 20. Later calls
        ''' change nothing. TaskStart then marks the task started if it was not already. On success
        ''' the event comes from TaskStart's Finally block; on failure the Catch block here raises
        ''' it.
        ''' </summary>
        Public Shared Sub TaskFinish(IDTask As Integer, Version As String)
            Try
                Using SQL As New SQLCommand
                    SQL.CommandText = "UPDATE     PROJECT_Items  " & _
                        "SET        TaskFinished=1, " & _
                        "           TaskFinishedDate = GetDate(), " & _
                    "           TaskPublishedVersion='" + Utils.Strings.CorrectSQLString(Version, 20) + "' " & _
                        "WHERE      isnull(TaskFinished,0) = 0 And ID=" & IDTask
                    SQL.ExecuteNonQuery()
                    ' Runs after the finish UPDATE, so a task finished without ever being started
                    ' also receives TaskStarted=1. Its start date is then no earlier than the
                    ' finish date.
                    TaskStart(IDTask)
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
            End Try
        End Sub

        ''' <summary>
        ''' Stamps TaskPublishedDate once, guarded by the TaskPublished flag, and also marks the
        ''' task started. The ProjectTaskChanged event is queued twice on success: once by TaskStart
        ''' and once by the Finally block here.
        ''' </summary>
        Public Shared Sub TaskPublish(IDTask As Integer)
            Try
                Using SQL As New SQLCommand
                    SQL.CommandText = "UPDATE     PROJECT_Items  " & _
                                      "SET        TaskPublished=1, " & _
                                      "           TaskPublishedDate = GetDate() " & _
                                      "WHERE      isnull(TaskPublished,0) = 0 And ID=" & IDTask
                    SQL.ExecuteNonQuery()
                    TaskStart(IDTask)
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Finally
                Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
            End Try
        End Sub

        ''' <summary>
        ''' Returns the creation date stamped by Create through GetDate(). An exception gives a
        ''' default Date instead of Nothing.
        ''' </summary>
        Shared ReadOnly Property DateCreated(IDTask As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT CreatedDate  FROM  PROJECT_Items  WHERE ID=" & IDTask
                        Return SQL.ScalarDate(Nothing)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return New Date
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The TaskStarted=1 filter means a row whose flag is not set is not selected, even if
        ''' TaskStartedDate holds a value.
        ''' </summary>
        Shared ReadOnly Property DateStarted(IDTask As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT TaskStartedDate  FROM  PROJECT_Items  WHERE TaskStarted=1 And ID=" & IDTask
                        Return SQL.ScalarDate(Nothing)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return New Date
                End Try
            End Get
        End Property


        ''' <summary>
        ''' Max(Started) gives the latest start among team members, not the earliest. With members
        ''' who started on two different days, the later day is returned.
        ''' </summary>
        Shared ReadOnly Property DateTeamStarted(IDTask As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT Max(Started)  FROM  PROJECT_Items_Team  WHERE IDTaskItem=" & IDTask
                        Return SQL.ScalarDate(Nothing)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return New Date
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Max(Finished) ignores NULLs. This is the latest finish among members who have finished,
        ''' even while other members are still open.
        ''' </summary>
        Shared ReadOnly Property DateTeamFinished(IDTask As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT Max(Finished)  FROM  PROJECT_Items_Team  WHERE IDTaskItem=" & IDTask
                        Return SQL.ScalarDate(Nothing)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return New Date
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Despite its name, this returns TaskFinishedDate, and only when TaskFinished=1. Rejected
        ''' or cancelled tasks, which IsClosed also counts as closed, are not reflected here.
        ''' </summary>
        Shared ReadOnly Property DateClosed(IDTask As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT TaskFinishedDate  FROM  PROJECT_Items  WHERE TaskFinished=1 And ID=" & IDTask
                        Return SQL.ScalarDate(Nothing)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return New Date
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Returns the date stamped by CancelTask, and only while TaskCancelled=1.
        ''' </summary>
        Shared ReadOnly Property DateCanceled(IDTask As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT TaskCancelledDate  FROM  PROJECT_Items  WHERE TaskCancelled=1 And ID=" & IDTask
                        Return SQL.ScalarDate(Nothing)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return New Date
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Returns TaskRejectedDate only while TaskRejected=1. Create sets the flag to 0 and the
        ''' date to NULL.
        ''' </summary>
        Shared ReadOnly Property DateRejected(IDTask As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT TaskRejectedDate  FROM  PROJECT_Items  WHERE TaskRejected=1 And ID=" & IDTask
                        Return SQL.ScalarDate(Nothing)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return New Date
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Returns the date stamped by TaskPublish, and only while TaskPublished=1.
        ''' </summary>
        Shared ReadOnly Property DatePublished(IDTask As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT TaskPublishedDate  FROM  PROJECT_Items  WHERE TaskPublished=1 And ID=" & IDTask
                        Return SQL.ScalarDate(Nothing)
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return New Date
                End Try
            End Get
        End Property

        ''' <summary>
        ''' NULL is mapped to an empty string so callers always get a String. The value is set by
        ''' TaskFinish and overwritten by UserTeamItemFinish.
        ''' </summary>
        Shared ReadOnly Property TaskVersionPublished(IDTask As Integer) As String
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(TaskPublishedVersion,'')  FROM  PROJECT_Items  WHERE ID=" & IDTask
                        Return SQL.ScalarString
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return ""
                End Try
            End Get
        End Property


        ''' <summary>
        ''' Counts the matching team rows and hands the count to ScalarBoolean, so membership
        ''' depends on at least one row existing for the task and user pair.
        ''' </summary>
        Shared ReadOnly Property UserInTeam(IDTask As Integer, IDUser As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT count(*) as Pocet FROM  PROJECT_Items_Team  WHERE  IDTaskItem=" & IDTask & " And IDUser=" & IDUser
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Returns the raw ExecuteScalar value, so callers must compare against DBNull.Value. An
        ''' exception also yields DBNull.Value, the same value as an unset start.
        ''' </summary>
        Shared ReadOnly Property UserInTeamDateStarted(IDTask As Integer, IDUser As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT Started  FROM  PROJECT_Items_Team  WHERE  IDTaskItem=" & IDTask & " And IDUser=" & IDUser
                        Return SQL.ExecuteScalar
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return DBNull.Value
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Same contract as UserInTeamDateStarted, but for the Finished column.
        ''' </summary>
        Shared ReadOnly Property UserInTeamDateFinished(IDTask As Integer, IDUser As Integer) As Object
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT Finished  FROM  PROJECT_Items_Team  WHERE  IDTaskItem=" & IDTask & " And IDUser=" & IDUser
                        Return SQL.ExecuteScalar
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return DBNull.Value
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The user's planned hours on this task. NULL and exceptions both give 0.
        ''' </summary>
        Shared ReadOnly Property UserInTeamTotalHours(IDTask As Integer, IDUser As Integer) As Double
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT isnull(PlanedHours,0.00)  FROM  PROJECT_Items_Team  WHERE  IDTaskItem=" & IDTask & " And IDUser=" & IDUser
                        Return SQL.ScalarDouble
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Member-level progress derived from the Started and Finished columns of one
        ''' PROJECT_Items_Team row. _NA covers the cases where no row exists or the values make no
        ''' sense.
        ''' </summary>
        Public Enum UserTeamItemStates
            _NA = -1
            none = 0
            started = 1
            Finished = 2
        End Enum

        ''' <summary>
        ''' Only the first row read is used. Started and Finished both NULL gives none, only Started
        ''' gives started, and both set gives Finished. A row with Finished but no Started, a
        ''' missing row, or an exception all give _NA.
        ''' </summary>
        Shared ReadOnly Property UserTeamItemState(IDTask As Integer, IDUser As Integer) As UserTeamItemStates
            Get
                Try
                    Using SQL As New SQLCommand
                        Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                        SQL.CommandText = "SELECT Started, Finished FROM PROJECT_Items_Team  WHERE  IDTaskItem=" & IDTask & " And IDUser=" & IDUser

                        dr = SQL.ExecuteReader

                        If dr.Read Then
                            If dr.Item("Started") Is DBNull.Value And dr.Item("Finished") Is DBNull.Value Then
                                Return UserTeamItemStates.none
                            ElseIf dr.Item("Started") IsNot DBNull.Value And dr.Item("Finished") Is DBNull.Value Then
                                Return UserTeamItemStates.started
                            ElseIf dr.Item("Started") IsNot DBNull.Value And dr.Item("Finished") IsNot DBNull.Value Then
                                Return UserTeamItemStates.Finished
                            Else
                                Return UserTeamItemStates._NA
                            End If
                        Else
                            Return UserTeamItemStates._NA
                        End If
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return UserTeamItemStates._NA
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The Started-is-null guard keeps the member's first start time. The Finally block calls
        ''' TaskStart even when the UPDATE failed, so the task-level start date is stamped when the
        ''' first member starts.
        ''' </summary>
        Public Shared Sub UserTeamItemStart(IDTask As Integer, IDUser As Integer)
            Try
                Using SQL As New SQLCommand
                    SQL.CommandText = "UPDATE" & vbTab & "PROJECT_Items_Team  SET Started = GetDate() WHERE  Started Is null And IDTaskItem=" & IDTask & " And IDUser=" & IDUser
                    SQL.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Finally
                Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
                TaskStart(IDTask)
            End Try
        End Sub

        ''' <summary>
        ''' Sends two UPDATE statements in one batch: the member's Finished is stamped once, and the
        ''' task's TaskPublishedVersion is overwritten on every call, with no guard. Version is
        ''' passed to CorrectSQLString with a limit of 20, the same as in TaskFinish.
        ''' </summary>
        Public Shared Sub UserTeamItemFinish(IDTask As Integer, IDUser As Integer, Version As String)
            Try
                Using SQL As New SQLCommand
                    SQL.CommandText = "UPDATE" & vbTab & "  PROJECT_Items_Team  SET        Finished = GetDate() " & _
                    "WHERE      Finished Is null And IDTaskItem=" & IDTask & " And IDUser=" & IDUser & " " & _
                    "UPDATE" & vbTab & "  PROJECT_Items  SET        TaskPublishedVersion = '" + Utils.Strings.CorrectSQLString(Version, 20) + "'" & _
                    " WHERE      ID=" & IDTask & " "
                    SQL.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Finally
                ' Runs after the finish UPDATE and fills Started only where it is still NULL. It
                ' then calls TaskStart, so finishing a member who never started also marks both
                ' the member and the task as started.
                UserTeamItemStart(IDTask, IDUser)
                Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
            End Try
        End Sub

        ''' <summary>
        ''' True when any of TaskFinished, TaskRejected or TaskCancelled is 1. UpdateStatusByUser
        ''' uses this to force IsClosed, and CancelTask refuses to act under the same three
        ''' conditions.
        ''' </summary>
        Shared ReadOnly Property IsClosed(ID As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT CASE WHEN isnull(TaskFinished,0)=1 Or isnull(TaskRejected,0) = 1 Or isnull(TaskCancelled,0) = 1 THEN 1 ELSE 0 END FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                Finally
                    Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Unlike IsClosed, only a finished task counts here; rejected or cancelled tasks return
        ''' False.
        ''' </summary>
        Shared ReadOnly Property Closed(ID As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT CASE WHEN isnull(TaskFinished,0) = 1 THEN 1 ELSE 0 END FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                Finally
                    Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Reads only the TaskRejected flag, with NULL treated as 0.
        ''' </summary>
        Shared ReadOnly Property Rejected(ID As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT CASE WHEN isnull(TaskRejected,0) = 1 THEN 1 ELSE 0 END FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                Finally
                    Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Reads only the TaskCancelled flag, which CancelTask sets.
        ''' </summary>
        Shared ReadOnly Property Canceled(ID As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT CASE WHEN isnull(TaskCancelled,0) = 1 THEN 1 ELSE 0 END FROM  PROJECT_Items WHERE  ID=" & ID
                        Return SQL.ScalarBoolean
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                Finally
                    Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Cancels only an open task. The IF in the batch skips the UPDATE when the task is already
        ''' finished, cancelled or rejected, so a second cancel keeps the first date and reason. The
        ''' function still returns True in that case, since it reports only whether the batch and
        ''' the status update ran without an exception.
        ''' </summary>
        Public Shared Function CancelTask(ID As Integer, Reason As String) As Boolean
            Try
                Using SQL As New SQLCommand
                    SQL.CommandText = "IF isnull((SELECT TaskFinished FROM PROJECT_Items WHERE ID=" & ID & "),0) = 0 And " & _
                                    "   isnull((SELECT TaskCancelled FROM PROJECT_Items WHERE ID=" & ID & "),0) = 0 And " & _
                                    "   isnull((SELECT TaskRejected FROM PROJECT_Items WHERE ID=" & ID & "),0) = 0 BEGIN " & _
                                    "UPDATE         PROJECT_Items " & _
                            "SET            TaskCancelled=" & 1 & ", " & _
                            "               TaskCancelledDate=GetDate(), " & vbNewLine & _
                            "               TaskCancelledReason='" + Utils.Strings.CorrectSQLString(Reason, 250) + "' " & _
                            "WHERE          ID=" & ID & " " & _
                            "END "
                    ' The batch is sent through ExecuteScalar, although it returns no rows. Only
                    ' its side effect on the row matters here.
                    SQL.ExecuteScalar(2)
                    ' Runs after the cancel flag is written, so IsClosed already sees
                    ' TaskCancelled=1 and the state becomes IsClosed. Reversing the two steps
                    ' would leave the old state in place.
                    UpdateStatusByUser(ID, True)
                End Using

                Return True
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Return False
            Finally
                Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
            End Try
        End Function

        ''' <summary>
        ''' A task belongs to a project when IDProject is greater than 0. NULL, -1 and lookup
        ''' failures all return False.
        ''' </summary>
        Shared ReadOnly Property IsProjectItem(ID As Integer) As Boolean
            Get
                If IDProject(ID) > 0 Then Return True Else Return False
            End Get
        End Property

        ''' <summary>
        ''' Wraps the single ID in a list so both overloads share one deletion path.
        ''' </summary>
        Shared Function Delete(ID As Integer) As Boolean
            Return Delete(New List(Of Integer) From {ID})
        End Function

        ''' <summary>
        ''' Runs one batch per ID that removes the item and its rows in five dependent tables,
        ''' reusing one command. An empty list runs no SQL and returns True. If a batch throws, IDs
        ''' earlier in the list stay deleted, later ones are not attempted, and False is returned.
        ''' </summary>
        Shared Function Delete(IDs As List(Of Integer)) As Boolean
            Try
                Using SQL As New SQLCommand
                    For Each ID In IDs
                        SQL.CommandText = "" & _
                        "DELETE PROJECT_Items WHERE ID=" & ID & " " & _
                        "DELETE PROJECT_Items_Recurrence WHERE IDProjectItem=" & ID & " " & _
                        "DELETE PROJECT_Items_PinRows WHERE IDItem=" & ID & " " & _
                        "DELETE PROJECT_Items_Recipient WHERE IDItem=" & ID & " " & _
                        "DELETE PROJECT_Items_Team WHERE IDTaskItem=" & ID & " " & _
                        "DELETE PROJECT_Items_Products WHERE IDTask=" & ID
                        SQL.ExecuteNonQuery()
                    Next
                End Using
                Return True
            Catch ex As Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                Return False
            Finally
                Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ProjectTaskChanged)
            End Try
        End Function

        ''' <summary>
        ''' Reading this property is what does the work: it sets ViewInEvents=0 and clears EventDate
        ''' for the task. It returns True once the UPDATE has run, and False after a logged
        ''' exception.
        ''' </summary>
        Shared ReadOnly Property HiddenInEvents(ID As Integer) As Boolean
            Get
                Try
                    Using SQL As New SQLCommand
                        SQL.CommandText = "UPDATE PROJECT_Items SET ViewInEvents=0 , EventDate = NULL  WHERE ID=" & ID
                        SQL.ExecuteNonQuery()
                        Return True
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Get
        End Property

    End Class
End Namespace
