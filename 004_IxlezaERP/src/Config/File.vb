' Stores files as a numbered File container that holds a list of FileItem entries. Each entry
' carries one language's copy of a file: its name, extension, size, insert date, description and
' full byte content. A FileItem is filled either from a path on disk, which reads metadata and
' bytes at once, or from values the caller already has, and SaveToDisk writes the bytes back out.
' The item constructors record the owner but never add the item to the owner's FileItems, so
' callers must add it themselves.
Imports Ixleza.ElvaLia.Culture

Namespace Config
#Region "Files & Resources"

    <Serializable()> _
   Public Class File

#Region "Variables : "
        ''' <summary>
        ''' Stays -1 only until construction, because the only constructor always overwrites it with
        ''' the caller's ID.
        ''' </summary>
        Private _ID As Integer = -1
        ''' <summary>
        ''' Created empty with the object and never replaced, since the property is read-only, so
        ''' callers add and remove items on this same list.
        ''' </summary>
        Private _FileItems As New List(Of FileItem)
#End Region

#Region "Properties :"
        Public Property ID() As Integer
            Get
                Return Me._ID
            End Get
            Set(ByVal value As Integer)
                Me._ID = value
            End Set
        End Property

        Public ReadOnly Property FileItems() As List(Of FileItem)
            Get
                Return Me._FileItems
            End Get
        End Property
#End Region

#Region "Methods"
#End Region

#Region "Constructors"
        Public Sub New(ByVal ID As Integer)
            Me.ID = ID
        End Sub
#End Region

    End Class

    <Serializable()> _
    Public Class FileItem
        Implements IDisposable

#Region "Variables"
        Private _Owner As File = Nothing
        ''' <summary>
        ''' Both constructors assign Lang, so this -1 default is always replaced before the object
        ''' is handed out.
        ''' </summary>
        Private _Lang As Languages = -1
        Private _DateInsert As Date = Date.MinValue
        Private _FileName As String = ""
        Private _FileExt As String = ""
        Private _FileSize As Long = 0
        Private _FileDesc As String = ""
        Private _File() As Byte = Nothing
        Private _Inherited As Boolean = False
        Private disposedValue As Boolean
#End Region

#Region "Properties"
        Public ReadOnly Property Owner() As File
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

        Public ReadOnly Property FileName() As String
            Get
                Return Me._FileName
            End Get
        End Property

        Public ReadOnly Property FileExt() As String
            Get
                Return Me._FileExt
            End Get
        End Property

        Public ReadOnly Property FileSize() As Long
            Get
                Return Me._FileSize
            End Get
        End Property

        Public Property FileDesc() As String
            Get
                Return Me._FileDesc
            End Get
            Set(ByVal value As String)
                Me._FileDesc = value
            End Set
        End Property

        Public Property File() As Byte()
            Get
                Return Me._File
            End Get
            Set(ByVal value As Byte())
                Me._File = value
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

#Region "Constructors"
        ''' <summary>
        ''' Takes a file path. FileInfo supplies the name, the extension with its leading dot (a
        ''' path ending in "report.pdf" gives "report.pdf" and ".pdf") and the length. DateInsert
        ''' becomes the current local time, and then the whole file is read into File. A missing or
        ''' unreadable path makes FileInfo.Length or the FileStream throw out of the constructor.
        ''' </summary>
        Public Sub New(ByVal Owner As File, ByVal Lang As Languages, ByVal File As String)
            Me._Owner = Owner : Me.Lang = Lang
            Dim fInfo As New IO.FileInfo(File)
            Me._DateInsert = Date.Now
            Me._FileName = fInfo.Name
            Me._FileExt = fInfo.Extension
            Me._FileSize = fInfo.Length
            Me.FileDesc = ""
            Me.Inherited = False
            ' The size was taken from FileInfo before this read, so FileSize and File.Length agree
            ' only if the file does not change in between.
            Using fStream As New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
                Using binR As New IO.BinaryReader(fStream)
                    Me.File = binR.ReadBytes(fStream.Length)
                    binR.Close()
                    fStream.Close()
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Rebuilds an item from stored values without touching disk, and nothing here checks that
        ''' FileSize matches File.Length.
        ''' </summary>
        Public Sub New(ByVal Owner As File, ByVal Lang As Languages, ByVal DateInsert As Date, ByVal FileName As String, ByVal FileExt As String, ByVal FileSize As Long, ByVal FileDesc As String, ByVal File() As Byte, ByVal Inherited As Boolean)
            Me._Owner = Owner : Me.Lang = Lang : Me._DateInsert = DateInsert : Me._FileName = FileName : Me._FileExt = FileExt : Me._FileSize = FileSize : Me.FileDesc = FileDesc : Me.File = File : Me.Inherited = Inherited
        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' Writes File to the given path, creating the file or truncating an existing one, and
        ''' returns that path on success. Any exception, including a Nothing File or an invalid
        ''' path, is logged and turned into an empty string, so callers should test the result
        ''' instead of catching.
        ''' </summary>
        Public Function SaveToDisk(ByVal FileName As String) As String
            Try
                Using fStream As New IO.FileStream(FileName, IO.FileMode.Create)
                    fStream.Write(Me.File, 0, Me.File.Length)
                    fStream.Close()
                End Using
                Return FileName
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Only the first call drops the reference to the byte array, and the disposing flag is
        ''' never consulted. The item stays usable with File set to Nothing, so calling SaveToDisk
        ''' afterwards logs an error and returns an empty string.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                Me.File = Nothing
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(disposing:=True)
        End Sub
#End Region

    End Class
#End Region
End Namespace
