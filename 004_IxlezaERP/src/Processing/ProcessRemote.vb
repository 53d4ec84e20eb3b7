' Holds read-only snapshots of process rows from the _Sysevents_Processes table and computes
' combined percentages for two-level progress. ProcessRemote is filled once through its
' constructor. Its one action, TryCancel, marks the matching table row as cancel-pending for the
' current session user and then queues the RemoteProcessStateChanged event. ProgressInfo pairs a
' whole-number percentage with a text. ProgressInfoExtended builds two of them from counters and
' folds the inner item's fraction into the outer one.
Imports Ixleza.ERP.Beacon
Imports Ixleza.ElvaLia

Namespace Processing

Public NotInheritable Class ProcessRemote

    ''' <summary>
    ''' Key of the row in _Sysevents_Processes. TryCancel matches on it after doubling any single
    ''' quotes so the value can sit inside the SQL text.
    ''' </summary>
    Public ReadOnly Property ProcessGUID As String = ""
    Public ReadOnly Property Impact As PerformanceImpact = PerformanceImpact._NA
    Public ReadOnly Property StartDate As DateTime = Date.MinValue
    Public ReadOnly Property Name As String = "Async process"
    Public ReadOnly Property Description As String = "Asynchronous process working"
    Public ReadOnly Property UserID As Integer = -1
    Public ReadOnly Property UserName As String = ""
    Public ReadOnly Property StationName As String = ""
    Public ReadOnly Property AllowCancel As Boolean = False
    Public ReadOnly Property CancelPending As Boolean = False
    ''' <summary>
    ''' Holds the name of the user who asked for cancellation, not an ID; Processes fills it from
    ''' the joined CancelUserName column.
    ''' </summary>
    Public ReadOnly Property CancelPendingByUser As String = ""
    Public ReadOnly Property TaskID As Integer = -1
    Public ReadOnly Property TaskType As Scheduller.TaskTypes = SCheduller.TaskTypes._NA
    Public ReadOnly Property TaskTotal As Integer = 0
    Public ReadOnly Property TaskCurrent As Integer = 0

    Public ReadOnly Property TaskItemProgress As Integer = 0
    Public ReadOnly Property TaskReportsProgress As Boolean = False

    Public Sub New(GUID As String, Impact As PerformanceImpact, StartDate As Date, Name As String, Desc As String, UserID As Integer, UserName As String, Station As String,
                   AllowCancel As Boolean, CancelPending As Boolean, CancelPendingByUser As String,
                   TaskID As Integer, TaskType As Scheduller.TaskTypes, TaskTotal As Integer, TaskCurrent As Integer, TaskItemProgress As Integer, TaskReportsProgress As Boolean)
        Me.ProcessGUID = GUID
        Me.Impact = Impact
        Me.StartDate = StartDate
        Me.Name = Name
        Me.Description = Desc
        Me.UserID = UserID
        Me.UserName = UserName
        Me.AllowCancel = AllowCancel
        Me.StationName = Station
        Me.CancelPending = CancelPending
        Me.CancelPendingByUser = CancelPendingByUser

        Me.TaskID = TaskID
        Me.TaskType = TaskType
        Me.TaskTotal = TaskTotal
        Me.TaskCurrent = TaskCurrent

        Me.TaskItemProgress = TaskItemProgress
        Me.TaskReportsProgress = TaskReportsProgress

    End Sub


    ''' <summary>
    ''' Errors are logged and not thrown, so a caller cannot tell whether the flag was written. The
    ''' event is added only after the update returns without error. The row is only marked here and
    ''' is not deleted.
    ''' </summary>
    Public Sub TryCancel()
        Try

            Using SQLQ As New SQLClient.SQLCommand
                SQLQ.CommandText =
                    "UPDATE" &
                    "		_Sysevents_Processes " &
                    " SET" &
                    "		CancelPending=1 , " &
                    "			CancelPendingByUserID=" & Session.Info.User.ID & vbTab &
                    " WHERE" &
                    "		GUID='" & Replace(ProcessGUID, "'", "''") & "' " &
                    ""
                SQLQ.CommandTimeout = 5
                SQLQ.ExecuteNonQuery(10)
                Beacon.Controler.UIPublic.AddEvent(Events.RemoteProcessStateChanged)
            End Using

        Catch ex As Exception
            Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try


    End Sub

End Class

    Public Class ProgressInfo

        Private _Percent As Integer = 0
        Public ReadOnly Property Percent As Integer
            Get
                Return Me._Percent
            End Get
        End Property

        Private _Text As String
        Public ReadOnly Property Text As String
            Get
                Return Me._Text
            End Get
        End Property

        ''' <summary>
        ''' Compares by value: two instances match only when both the percentage and the text are
        ''' equal.
        ''' </summary>
        Public Function Equals(e As ProgressInfo) As Boolean
            If e.Percent <> Me.Percent Or Not e.Text.Equals(Me.Text) Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Sub New(Percent As Integer, Text As String)
            Me._Percent = Percent
            Me._Text = Text
        End Sub

    End Class

    Public Class ProgressInfoExtended

        Public ReadOnly Property BaseInfo As ProgressInfo
        Public ReadOnly Property ExtendedInfo As ProgressInfo

        Public Function Equals(e As ProgressInfoExtended) As Boolean
            If Not Me.BaseInfo.Equals(e.BaseInfo) Or Not Me.ExtendedInfo.Equals(e.ExtendedInfo) Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Example: BaseTotal 4, BaseCurrent 1, ExtendedTotal 3, ExtendedCurrent 1 gives base
        ''' 100*(1+1/3)/4 ≈ 33.3 and extended 100*1/3 ≈ 33.3. Each is stored as 33 after conversion
        ''' to Integer.
        ''' </summary>
        Public Sub New(BaseTotal As Integer, BaseCurrent As Integer, BaseText As String, ExtendedTotal As Integer, ExtendedCurrent As Integer, ExtendedText As String)

            '---- Now calculate it

            'FIXING the possible issues
            If BaseTotal <= 0 Then
                ' A zero or negative total becomes 1 with a current of 0. That level then reads
                ' 0%, and the divisions below never divide by zero.
                BaseTotal = 1
                BaseCurrent = 0
            End If

            If ExtendedTotal <= 0 Then
                ExtendedTotal = 1
                ExtendedCurrent = 0
            End If

            'Main progress
            If BaseCurrent < BaseTotal Then
                ' While the outer level is unfinished, the inner fraction is added to the count of
                ' finished outer steps, so base progress moves within a single outer step.
                Me.BaseInfo = New ProgressInfo(100 * (BaseCurrent + (ExtendedCurrent / ExtendedTotal)) / (BaseTotal), BaseText)
                Me.ExtendedInfo = New ProgressInfo(100 * ExtendedCurrent / ExtendedTotal, ExtendedText)
            Else
                ' Once BaseCurrent reaches BaseTotal the inner fraction is ignored. A current
                ' above the total gives a value over 100.
                Me.BaseInfo = New ProgressInfo(100 * BaseCurrent / BaseTotal, BaseText)
                Me.ExtendedInfo = New ProgressInfo(100 * ExtendedCurrent / ExtendedTotal, ExtendedText)
            End If



        End Sub

    End Class

End Namespace
