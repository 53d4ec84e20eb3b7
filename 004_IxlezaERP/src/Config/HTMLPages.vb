' Holds HTML content per language. An HTMLPage identified by a Long ID owns a list of HTMLPageItem
' entries, and each entry carries one language's markup, its insert date and an Inherited flag.
' Items record their owner when constructed but do not add themselves to the owner's Items list,
' so callers must add them.
Imports Ixleza.ElvaLia.Culture

Namespace Config
    Public Class HTMLPage

#Region "Variables : "
        Private _ID As Long = -1
        Private _Items As New List(Of HTMLPageItem)
#End Region

#Region "Properties :"
        Public Property ID() As Long
            Get
                Return Me._ID
            End Get
            Set(ByVal value As Long)
                Me._ID = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only reference to a list created with the page, so callers change this list in
        ''' place instead of replacing it.
        ''' </summary>
        Public ReadOnly Property Items() As List(Of HTMLPageItem)
            Get
                Return Me._Items
            End Get
        End Property
#End Region

#Region "Methods"
#End Region

#Region "Constructors"
        Public Sub New(ByVal ID As Long)
            Me.ID = ID
        End Sub
#End Region

    End Class

    Public Class HTMLPageItem
        Implements IDisposable

#Region "Variables :"
        Private _Owner As HTMLPage = Nothing
        Private _Lang As Languages = -1
        Private _DateInsert As Date = Date.MinValue
        Private _Content As String = ""
        Private _Inherited As Boolean = False
        Private disposedValue As Boolean
#End Region

#Region "Properties"
        Public ReadOnly Property Owner() As HTMLPage
            Get
                Return Me._Owner
            End Get
        End Property

        Public Property Lang() As Languages
            Get
                Return Me._Lang
            End Get
            Set(ByVal value As Languages)
                Me._Lang = value
            End Set
        End Property

        Public ReadOnly Property DateInsert() As Date
            Get
                Return Me._DateInsert
            End Get
        End Property

        Public Property Content() As String
            Get
                Return Me._Content
            End Get
            Set(ByVal value As String)
                Me._Content = value
            End Set
        End Property

        Public Property Inherited() As Boolean
            Get
                Return Me._Inherited
            End Get
            Set(ByVal value As Boolean)
                Me._Inherited = value
            End Set
        End Property
#End Region

#Region "Constructor"
        ''' <summary>
        ''' All values come from the caller. DateInsert is not stamped here, and it cannot change
        ''' afterwards because its property has no setter.
        ''' </summary>
        Public Sub New(ByVal Owner As HTMLPage, ByVal Lang As Languages, ByVal DateInsert As Date, ByVal Content As String, ByVal Inherited As Boolean)
            Me._Owner = Owner : Me.Lang = Lang : Me._DateInsert = DateInsert : Me.Content = Content : Me.Inherited = Inherited
        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' Only the first call clears Content to an empty string, and the disposing argument is
        ''' ignored. The object remains usable afterwards, with empty content.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                Me.Content = ""
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(disposing:=True)
        End Sub
#End Region

    End Class

End Namespace
