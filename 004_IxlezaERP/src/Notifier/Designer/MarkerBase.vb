' Supplies the shared data and key format for notification designer markers. Each marker records a
' subject type, a marker type, an input type, an id, a display name and a text. Subject, marker
' type and id are fixed at construction, while input type, name and text can be changed later. The
' key built from subject, marker type and id identifies a marker. Each derived class passes its
' own marker type to the constructor.
Imports Ixleza.ERP.Culture


Namespace Notifier.Designer
    Public MustInherit Class MarkerBase : Implements IDisposable
        Private _SubjectType As SubjectTypes = SubjectTypes._NA
        Private _MarkerType As MarkerTypes = MarkerTypes._NA
        Private _MarkerInputType As MarkerInputTypes = MarkerInputTypes._NA
        Private _MarkerID As MarkerIDs = MarkerIDs._NA
        Private _Name As String = ""
        Private _Text As String = ""

        Public ReadOnly Property SubjectType As SubjectTypes
            Get
                Return _SubjectType
            End Get
        End Property
        Public ReadOnly Property MarkerType As MarkerTypes
            Get
                Return _MarkerType
            End Get
        End Property
        Public Property MarkerInputType As MarkerInputTypes
            Get
                Return _MarkerInputType
            End Get
            Set(value As MarkerInputTypes)
                _MarkerInputType = value
            End Set
        End Property
        Public ReadOnly Property MarkerID As MarkerIDs
            Get
                Return _MarkerID
            End Get
        End Property
        Public Property Name As String
            Get
                Return Me._Name
            End Get
            Set(value As String)
                Me._Name = value
            End Set
        End Property
        Public Property Text As String
            Get
                Return Me._Text
            End Get
            Set(value As String)
                Me._Text = value
            End Set
        End Property
        ''' <summary>
        ''' Recomputed on every read from three values that never change, so a marker keeps the same
        ''' key for its whole life.
        ''' </summary>
        Public ReadOnly Property Key As String
            Get
                Return MakeKey(SubjectType, MarkerType, MarkerID)
            End Get
        End Property

        Public Sub New(
                ByVal SubjectType As SubjectTypes,
                ByVal MarkerType As MarkerTypes,
                ByVal MarkerInputType As MarkerInputTypes,
                ByVal MarkerID As MarkerIDs,
                ByVal Name As String
            )
            Me._SubjectType = SubjectType
            Me._MarkerType = MarkerType
            ' Input type and name go through their public setters, the other values straight into
            ' read-only fields; Text is not set here and stays empty unless a subclass or caller
            ' assigns it.
            Me.MarkerInputType = MarkerInputType
            Me._MarkerID = MarkerID
            Me.Name = Name
        End Sub

        Public Overrides Function ToString() As String
            Return "(" & Translation.Translator.EnumItem(SubjectType) & ") " & Name
        End Function
        ''' <summary>
        ''' Builds the key from enum member names, with the same form for every marker type: subject
        ''' A, type Constant and id B give {A.Constant.B}. Renaming an enum member therefore changes
        ''' the keys it produces.
        ''' </summary>
        Public Shared Function MakeKey(
                ByVal SubjectType As SubjectTypes,
                ByVal MarkerType As MarkerTypes,
                ByVal MarkerID As MarkerIDs
            ) As String
            If MarkerType = MarkerTypes.Constant Then
                Return "{" & SubjectType.ToString & "." & MarkerType.ToString & "." & MarkerID.ToString & "}"
            Else
                Return "{" & SubjectType.ToString & "." & MarkerType.ToString & "." & MarkerID.ToString & "}"
            End If

        End Function

        Private disposedValue As Boolean ' To detect redundant calls
        ''' <summary>
        ''' No resources are held, so disposing only sets the flag, and repeated calls change
        ''' nothing further.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            Me.disposedValue = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub

    End Class
End Namespace
