' Builds the ordered processing timeline for one project item. Entries are keyed from 1 upward in
' display order, and each one is marked finished or not and given its date. The constructor loads
' everything at once through ProjectItem's shared lookups by ID, so the list is complete as soon
' as it exists. Canceled and refused items get a two-step path. Every other state gets four steps,
' plus a fifth when the item needs no publishing or a fifth and sixth when it does.
' CaseProcessingInfo holds one step and is read-only once built.
Namespace Projects.Scheduller
    Public Class CaseProcessing
        Inherits SortedList(Of Integer, CaseProcessingInfo)

        Private _ID As Integer = -1
        Private _Language As Ixleza.ElvaLia.Culture.Languages

        Public ReadOnly Property ID As Integer
            Get
                Return _ID
            End Get
        End Property

        Public ReadOnly Property Language As Ixleza.ElvaLia.Culture.Languages
            Get
                Return _Language
            End Get
        End Property

        Public Sub New(ID As Integer, Lang As Ixleza.ElvaLia.Culture.Languages)
            _ID = ID
            _Language = Lang

            ' LoadData reads Me.ID, so the fields must be assigned before it is called.
            LoadData()
        End Sub

        Private Sub LoadData()
            ' The current state alone decides which path is built and how far along it counts as
            ' finished.
            Dim state As TaskProcessingStates = ProjectItem.ProcessingState(Me.ID)

            Select Case state
                Case TaskProcessingStates.Canceled
                    'Processing: Received > Canceled
                    Add(1, New CaseProcessingInfo(TaskProcessingStates.Received, "Přijato", True, ProjectItem.DateCreated(Me.ID)))
                    ' Whether the final step counts as finished comes from the item's own cancel
                    ' flag, not from the state.
                    Add(2, New CaseProcessingInfo(TaskProcessingStates.Canceled, "Zrušeno", ProjectItem.Canceled(Me.ID), ProjectItem.DateCanceled(Me.ID)))
                Case TaskProcessingStates.Refused
                    'Processing: Received > Refused
                    Add(1, New CaseProcessingInfo(TaskProcessingStates.Received, "Přijato", True, ProjectItem.DateCreated(Me.ID)))
                    Add(2, New CaseProcessingInfo(TaskProcessingStates.Refused, "Zamítnuto", ProjectItem.Rejected(Me.ID), ProjectItem.DateRejected(Me.ID)))
                Case Else
                    'Processing: Received > Assigned > Solved > Closed
                    Add(1, New CaseProcessingInfo(TaskProcessingStates.Received, "Přijato", True, ProjectItem.DateCreated(Me.ID)))
                    ' Finished uses ordinal comparisons, so this assumes the enum values rise
                    ' along the path. For example, with the state at InProgress, steps 2 and 3 are
                    ' finished and step 4 onward are not.
                    Add(2, New CaseProcessingInfo(TaskProcessingStates.Assigned, "Přiděleno", state >= TaskProcessingStates.Assigned, ProjectItem.PlanedDateStart(Me.ID)))
                    Add(3, New CaseProcessingInfo(TaskProcessingStates.InProgress, "Zahájeno", state >= TaskProcessingStates.InProgress, ProjectItem.DateStarted(Me.ID)))
                    Add(4, New CaseProcessingInfo(TaskProcessingStates.Finished, "Dokončeno", state >= TaskProcessingStates.Finished, ProjectItem.DateTeamFinished(Me.ID)))
                    ' Only items that require publishing get the sixth "published" step; otherwise
                    ' the path ends at closed.
                    If ProjectItem.TaskPublishRequired(Me.ID) Then
                        Add(5, New CaseProcessingInfo(TaskProcessingStates.ClosedNotPublished, "Uzavřeno", state >= TaskProcessingStates.ClosedNotPublished, ProjectItem.DateClosed(Me.ID)))
                        Add(6, New CaseProcessingInfo(TaskProcessingStates.ClosedPublished, "Publikováno", state >= TaskProcessingStates.ClosedPublished, ProjectItem.DatePublished(Me.ID)))
                    Else
                        Add(5, New CaseProcessingInfo(TaskProcessingStates.ClosedNotPublished, "Uzavřeno", state >= TaskProcessingStates.ClosedNotPublished, ProjectItem.DateClosed(Me.ID)))
                    End If
            End Select
        End Sub
    End Class

    ''' <summary>
    ''' Holds one timeline step. Every value is set in the constructor and exposed read-only.
    ''' </summary>
    Public Class CaseProcessingInfo

        Private _ProcessStep As TaskProcessingStates = TaskProcessingStates._notset
        Private _ProcessStepName As String = ""
        Private _Finished As Boolean = False
        ''' <summary>
        ''' Assigning Nothing to a Date gives DateTime.MinValue, which is what the field holds
        ''' before the constructor runs.
        ''' </summary>
        Private _FinishedDate As Date = Nothing

        Public ReadOnly Property ProcessStep As TaskProcessingStates
            Get
                Return _ProcessStep
            End Get
        End Property

        Public ReadOnly Property ProcessStepName As String
            Get
                Return _ProcessStepName
            End Get
        End Property

        Public ReadOnly Property Finished As Boolean
            Get
                Return _Finished
            End Get
        End Property

        Public ReadOnly Property FinishedDate As Date
            Get
                Return _FinishedDate
            End Get
        End Property

        Public Sub New(ProcessStep As TaskProcessingStates, ProcessStepName As String, Finished As Boolean, FinishedDate As Date)
            _ProcessStep = ProcessStep
            _ProcessStepName = ProcessStepName
            _Finished = Finished
            _FinishedDate = FinishedDate
        End Sub

    End Class
End Namespace
