' Describes one task set: when it runs (period, month, weekday, day flags, hour and minute), its
' repeat window, and its tasks ordered by integer key. It also records runs in
' GLOBAL_Tasks_History in two steps. InsertHistory creates a row and stamps the start time, the
' current user, the subtask flag and the parent, then returns the new row ID. InsertHistoryFinish
' later stamps the finish time and result on that ID. Errors in either step are logged and
' swallowed. The shared ManuallyRunSide reads one per-task option from GLOBAL_Tasks.
Namespace Processing.Scheduller
    Public Class TaskSet

        Public Property TermPeriod As TaskPeriod = TaskPeriod._NA
        Public Property TermMonth As Integer = 0
        Public Property TermDayOfWeek As Integer = 0
        Public Property TermDay As Integer = 0
        Public Property TermDayPO As Boolean = False
        Public Property TermDayUT As Boolean = False
        Public Property TermDayST As Boolean = False
        Public Property TermDayCT As Boolean = False
        Public Property TermDayPA As Boolean = False
        Public Property TermDaySO As Boolean = False
        Public Property TermDayNE As Boolean = False

        Public Property TermHour As Integer = 0
        Public Property TermMinute As Integer = 0
        Public Property TermTypeWeek As Integer = 0

        Public Property Operator1 As String = ""
        Public Property Operator2 As String = ""
        Public Property CriticalTimeLimit As Integer = 99
        Public Property TaskSetType As TaskTypes = TaskTypes.StandardTaskSet

        Public Property LastDayInMonth As Boolean = False

        Public Property Repeat As RepeatOptions = RepeatOptions.once
        Public Property RepeatInterval As Integer = 1
        Public Property RepeatIntervalType As Interval = Interval.Minute
        ''' <summary>
        ''' By default the repeat window spans 00:00 to 23:59 of the day.
        ''' </summary>
        Public Property RepeatStartTime As TimeSpan = New TimeSpan(0, 0, 0)
        Public Property RepeatEndTime As TimeSpan = New TimeSpan(23, 59, 0)

        Public Property ID As Integer = -1
        Public Property Name As String = ""
        ''' <summary>
        ''' The property is read-only but the list itself can be changed. SortedList keeps tasks
        ''' ordered by key and throws ArgumentException on a duplicate key.
        ''' </summary>
        Public ReadOnly Property Tasks As New SortedList(Of Integer, TaskBase)

        ''' <summary>
        ''' Records a top-level run: parent -1 and IsSubtask written as 0.
        ''' </summary>
        Protected Function InsertHistory(ByVal TaskID As Integer) As Integer
            Return InsertHistory(TaskID, -1, False)
        End Function

        ''' <summary>
        ''' Records a subtask run: IsSubtask written as 1 under the given history parent.
        ''' </summary>
        Protected Function InsertHistory(ByVal TaskID As Integer, ByVal HistoryParentID As Integer) As Integer
            Return InsertHistory(TaskID, HistoryParentID, True)
        End Function

        Protected Function InsertHistory(ByVal ID As Integer, ByVal HistoryParentID As Integer, ByVal Subtask As Boolean) As Integer
            Try
                Using tSQL As New NSCore.SQLClient.SQLCommand

                    ' The row is created first so that its ID is known; the UPDATE below then
                    ' fills it in.
                    Dim NewHistoryID As Integer = ERP.Database.Table.AddRow("GLOBAL_Tasks_History")

                    ' All inserted values are integers or GetDate(), so they are concatenated
                    ' unquoted. The ID parameter is written into IDTaskSet, and the user comes
                    ' from the current session.
                    tSQL.CommandText = vbNewLine & _
                     "  UPDATE      GLOBAL_Tasks_History " & vbNewLine & _
                     "  SET         IDTaskSet = " + ID.ToString + ", " & vbNewLine & _
                     "              DateStart = GetDate(), " & vbNewLine & _
                     "              IDUser = " + Session.Info.User.ID.ToString + ", " & vbNewLine & _
                     "              IsSubtask = " + If(Subtask = True, "1", "0") + ", " & vbNewLine & _
                     "              ParentID = " + HistoryParentID.ToString + " " & vbNewLine & _
                     "  WHERE       ID = " + NewHistoryID.ToString

                    tSQL.ExecuteNonQuery(5)

                    Return NewHistoryID

                End Using
            Catch ex As System.Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                ' Returns -1 on any failure, including a failed AddRow, so callers can tell no
                ' history row was prepared.
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' HistoryID should be the value returned by InsertHistory. ResultText must not be Nothing,
        ''' because its Length is read; if it is Nothing, the exception is caught and logged and the
        ''' row stays unfinished.
        ''' </summary>
        Protected Sub InsertHistoryFinish(ByVal HistoryID As Integer, ByVal Result As TaskResults, ByVal ResultText As String)
            Try
                Using tSQL As New NSCore.SQLClient.SQLCommand

                    ' An empty ResultText is stored as NULL. Otherwise single quotes are doubled,
                    ' so "it's" is written as 'it''s'.
                    tSQL.CommandText = vbNewLine & _
                    "  UPDATE      GLOBAL_Tasks_History " & vbNewLine & _
                    "  SET         DateFinish = GetDate(), " & vbNewLine & _
                    "              Result = " + CInt(Result).ToString + ", " & vbNewLine & _
                    "              ResultText = " + If(ResultText.Length = 0, "NULL", "'" + ResultText.Replace("'", "''") + "'") + " " & vbNewLine & _
                    "  WHERE       ID = " + HistoryID.ToString

                    tSQL.ExecuteNonQuery(5)

                End Using
            Catch ex As System.Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Public Shared ReadOnly Property ManuallyRunSide(ByVal ID As Integer) As ERP.Config.[Global].TaskScheduler.ManuallyTaskStartOptions
            Get
                Try
                    Using tSQL As New NSCore.SQLClient.SQLCommand
                        ' isnull turns a NULL column into -1 before the value is cast to the enum.
                        tSQL.CommandText = "SELECT isnull(ManuallyRunSide,-1) as ManuallyRunSideControlled FROM GLOBAL_Tasks with (nolock) where ID=" & ID.ToString
                        Return CType(tSQL.ScalarInt32(0), ERP.Config.[Global].TaskScheduler.ManuallyTaskStartOptions)
                    End Using
                Catch ex As System.Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    ' If the query fails, the error is logged and local running is returned.
                    Return ERP.Config.[Global].TaskScheduler.ManuallyTaskStartOptions.RunOnLocal
                End Try
            End Get
        End Property

    End Class
End Namespace
