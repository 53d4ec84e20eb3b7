' Holds the plain data types of the logistics layer: targets with their attached documents, points
' that collect and order targets, table cells with distance and duration figures, and a generic
' wrapper that pairs a status with a value. Point.AddTarget and Target.AddDoc both create their
' list on first use and skip any entry whose ID is already held, so PointTargets and PointDocs
' stay Nothing until something is added. AddTarget also gives each new target a SortID, either
' appending it after the others or putting it first and shifting the rest down. A list built only
' through AddTarget therefore keeps its SortIDs numbered 1 up to its count.
Namespace Logistics

    ''' <summary>
    ''' One cell of a distance and duration table: each numeric duration and the distance come with
    ''' a text form, and PointData links the cell to a Point; the class stores values and computes
    ''' none of them.
    ''' </summary>
    Public Class MatrixTableElement
        Public Property Status As String
        Public Property Duration As Int64
        Public Property DurationText As String
        Public Property DurationInTrafic As Int64
        Public Property DurationInTraficText As String
        Public Property Distance As Int64
        Public Property DistanceText As String
        Private _point As Point
        Public Property PointData As Point
            Get
                Return _point
            End Get
            Set
                _point = Value
            End Set
        End Property
        Public Property UsedPoint As Boolean
    End Class

    ''' <summary>
    ''' Pairs a result value with a ResponseStatus; the constructors without a status argument
    ''' create a fresh ResponseStatus of type _NA with an empty message, while the status-only and
    ''' parameterless constructors leave ResponseValue at the default of T, such as Nothing for a
    ''' reference type.
    ''' </summary>
    Public Class MethodResponse(Of T)
        Public ResponseStatus As ResponseStatus
        Public ResponseValue As T

        Public Sub New(ByVal responseStatus As ResponseStatus, ByVal responseValue As T)
            Me.ResponseStatus = responseStatus
            Me.ResponseValue = responseValue
        End Sub

        Public Sub New(ByVal responseValue As T)
            Me.ResponseValue = responseValue
            Me.ResponseStatus = New ResponseStatus()
        End Sub

        Public Sub New(ByVal responseStatus As ResponseStatus)
            Me.ResponseStatus = responseStatus
        End Sub

        Public Sub New()
            Me.ResponseStatus = New ResponseStatus()
        End Sub
    End Class

    ''' <summary>
    ''' Collects targets under one location together with travel figures; Latitude and Longitude are
    ''' nullable and stay Nothing until set, and the target list is created by AddTarget or replaced
    ''' through PointTargets.
    ''' </summary>
    Public Class Point
        Private _colTarget As List(Of Target)
        Public Property Polylines As String = ""
        Public Sub New()

        End Sub

        Public Sub AddTarget(ByVal target As Target)
            'ak nemame ziadny bod
            If _colTarget Is Nothing Then
                _colTarget = New List(Of Target)
                ' The first target gets SortID 1 whatever its type or priority; the ordering rules
                ' below only compare a new target against targets already held.
                target.SortID = 1
                _colTarget.Add(target)
                Exit Sub
            End If
            'kontrola na duplicitu
            Dim bIsPresent As Boolean = False
            ' Targets are matched by ID alone, so a second target with a known ID is dropped
            ' without looking at its type or priority.
            For Each i As Target In _colTarget
                If i.ID = target.ID Then
                    bIsPresent = True
                    Exit For
                End If
            Next
            'ak neexistuje
            If Not bIsPresent Then
                'hl.bod je najskor else v priorite
                Dim nExNotStart = 0
                ' A start-point target goes last only if another start point is already held; any
                ' other target goes last if some held target has a positive priority lower than
                ' its own, or if any held target is a user point. Example: held priorities 2 and 0
                ' and no user point; a new target of priority 3 meets the 2 and is appended with
                ' SortID 3, while one of priority 1 finds no match and is put first, moving the
                ' others to 2 and 3.
                For Each i As Target In _colTarget
                    If target.PointType = PlanPointType.StartPoint Then
                        If i.PointType = PlanPointType.StartPoint Then
                            nExNotStart = 1
                        End If
                    Else
                        If (i.Priority > 0 And i.Priority < target.Priority) Or (i.PointType = PlanPointType.UserPoint) Then
                            nExNotStart = 1
                        End If
                    End If
                Next
                If nExNotStart = 1 Then
                    ' Count + 1 is the next free SortID only while the held targets are numbered 1
                    ' to Count, which AddTarget keeps but a list assigned through PointTargets
                    ' need not.
                    target.SortID = _colTarget.Count + 1
                Else
                    'inak hlpbod je najskor
                    target.SortID = 1
                    ' Placing the new target first moves every existing target one place down,
                    ' so the order their SortIDs already held is kept.
                    For Each tg As Target In _colTarget
                        tg.SortID += 1
                    Next
                End If
                ' Both branches add the target at the end of the list, so list position does not
                ' reflect order; SortID alone carries it.
                _colTarget.Add(target)
            End If
        End Sub

        Public Property GroupIndex As Integer
        Public Property PointTargets As List(Of Target)
            Get
                Return _colTarget
            End Get
            Set(ByVal value As List(Of Target))
                ' Replacing the list also replaces the numbering AddTarget builds on; assigning
                ' Nothing makes the next AddTarget start a fresh list with SortID 1.
                _colTarget = value
            End Set
        End Property
        Public Property DurationInTrafic As Integer
        Public Property Duration As Integer
        Public Property Delay As Integer
        Public Property Distance As Integer
        Public Property Latitude As Double?
        Public Property Longitude As Double?
    End Class

    ''' <summary>
    ''' Read-only record of one document attached to a target; its only constructor sets all five
    ''' values, so the field initializers below are always overwritten.
    ''' </summary>
    Public Class PointDoc
        Public Sub New(ByVal nDocID As Integer, ByVal szDocNumber As String, ByVal nDocType As DocType, ByVal nIDMena As Integer, ByVal nCastka As Double)
            _DocID = nDocID
            _DocNumber = szDocNumber
            _DocType = nDocType
            _IDMena = nIDMena
            _Castka = nCastka
        End Sub

        Private _DocID As Integer = -1
        Private _DocNumber As String = ""
        Private _DocType As DocType = DocType.Vydejka
        Private _IDMena As Integer = -1
        Private _Castka As Double = 0

        Public ReadOnly Property DocID() As Integer
            Get
                Return _DocID
            End Get
        End Property
        Public ReadOnly Property DocNumber() As String
            Get
                Return _DocNumber
            End Get
        End Property
        Public ReadOnly Property DocType() As DocType
            Get
                Return _DocType
            End Get
        End Property
        Public ReadOnly Property IDMena() As Integer
            Get
                Return _IDMena
            End Get
        End Property
        Public ReadOnly Property Castka() As Double
            Get
                Return _Castka
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Outcome of a method call; constructors that omit the message set it to an empty string, and
    ''' the parameterless one marks the type as _NA.
    ''' </summary>
    Public Class ResponseStatus
        Public ResponseStatusType As MethodResponseStatus
        Public ExceptionMessage As String

        Public Sub New(ByVal responseStatusType As MethodResponseStatus, ByVal exceptionMessage As String)
            Me.ResponseStatusType = responseStatusType
            Me.ExceptionMessage = exceptionMessage
        End Sub

        Public Sub New(ByVal responseStatusType As MethodResponseStatus)
            Me.ResponseStatusType = responseStatusType
            Me.ExceptionMessage = ""
        End Sub

        Public Sub New()
            Me.ResponseStatusType = MethodResponseStatus._NA
            Me.ExceptionMessage = ""
        End Sub
    End Class

    ''' <summary>
    ''' Describes one target by ID, name, address, priority and types, with documents attached
    ''' through AddDoc; name, address and both type values are fixed at construction, while
    ''' Priority, Phone and Mobile can change, and Phone and Mobile stay Nothing until set.
    ''' </summary>
    Public Class Target

        ''' <summary>
        ''' planPointType and nPointType are stored separately and exposed as PlanPointType and
        ''' PointType; Point.AddTarget orders targets by PointType only.
        ''' </summary>
        Public Sub New(ByVal nID As Integer, ByVal planPointType As PlanPointType, ByVal szName As String, ByVal nPriority As Partners.Priorita, ByVal szStreet As String, ByVal szCity As String, ByVal szCountry As String, ByVal nPointType As PlanPointType, ByVal nRouteType As RouteType)
            _ID = nID
            _PlanPointType = planPointType
            _TargetName = szName
            _Priority = nPriority
            _Street = szStreet
            _City = szCity
            _Country = szCountry
            _PointType = nPointType
            _RouteType = nRouteType
        End Sub

        Private _TargetName As String
        Private _ID As Integer
        Private _PlanPointType As PlanPointType
        Private _Priority As Partners.Priorita = Partners.Priorita._None
        Private _Street As String
        Private _City As String
        Private _Country As String
        Private _Phone As String
        Private _Mobile As String
        Private _colDocs As List(Of PointDoc)
        Private _PointType As PlanPointType
        Private _RouteType As RouteType
        ''' <summary>
        ''' Assigned by Point.AddTarget when the target joins a point, and raised by one each time a
        ''' later target is placed before it.
        ''' </summary>
        Public Property SortID As Integer

        ''' <summary>
        ''' Adds the document to the target.
        ''' </summary>
        ''' <param name="ID">The document identifier.</param>
        ''' <param name="Number">The document number.</param>
        ''' <param name="DocType">Type of the document.</param>
        ''' <param name="IDMena">The document currency identifier.</param>
        ''' <param name="Castka">The documetn amount.</param>
        Public Sub AddDoc(ByVal ID As Integer, ByVal Number As String, ByVal DocType As DocType, ByVal IDMena As Integer, ByVal Castka As Double)
            Dim doc As New PointDoc(ID, Number, DocType, IDMena, Castka)
            If _colDocs Is Nothing Then
                _colDocs = New List(Of PointDoc)
                _colDocs.Add(doc)
                Exit Sub
            End If
            ' Documents are matched by DocID alone: a later document with the same ID but another
            ' number or amount is dropped, and the first one added is kept.
            Dim bIsPresent As Boolean = False
            For Each d As PointDoc In _colDocs
                If d.DocID = ID Then
                    bIsPresent = True
                    Exit For
                End If
            Next
            If Not bIsPresent Then
                _colDocs.Add(doc)
            End If
        End Sub

        ''' <summary>
        ''' Nothing until the first AddDoc call creates the list.
        ''' </summary>
        Public ReadOnly Property PointDocs() As List(Of PointDoc)
            Get
                Return _colDocs
            End Get
        End Property
        Public ReadOnly Property ID() As Integer
            Get
                Return _ID
            End Get
        End Property
        Public ReadOnly Property PlanPointType() As PlanPointType
            Get
                Return _PlanPointType
            End Get
        End Property
        Public ReadOnly Property PointType() As PlanPointType
            Get
                Return _PointType
            End Get
        End Property
        Public ReadOnly Property RouteType() As RouteType
            Get
                Return _RouteType
            End Get
        End Property
        ''' <summary>
        ''' Changing Priority after the target joined a Point does not reorder it; its SortID
        ''' reflects the priority read during AddTarget.
        ''' </summary>
        Public Property Priority() As Partners.Priorita
            Get
                Return _Priority
            End Get
            Set(ByVal value As Partners.Priorita)
                _Priority = value
            End Set
        End Property
        Public ReadOnly Property TargetName() As String
            Get
                Return _TargetName
            End Get
        End Property
        Public ReadOnly Property Street() As String
            Get
                Return _Street
            End Get
        End Property
        Public ReadOnly Property City() As String
            Get
                Return _City
            End Get
        End Property
        Public Property Phone() As String
            Get
                Return _Phone
            End Get
            Set(ByVal value As String)
                _Phone = value
            End Set
        End Property
        Public Property Mobile() As String
            Get
                Return _Mobile
            End Get
            Set(ByVal value As String)
                _Mobile = value
            End Set
        End Property
        Public ReadOnly Property Country() As String
            Get
                Return _Country
            End Get
        End Property
    End Class

End Namespace
