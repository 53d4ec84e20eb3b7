Namespace Catalogs.TecDOC
''' <summary>
'''   Information about a document (image, spec-sheet,…).
''' </summary>
Public Class DocumentInfo

#Region "Properties"

#End Region

#Region "Public properties"
    ''' <summary>
    ''' ID and Source are set only by the constructor.
    ''' </summary>
    Public ReadOnly Property ID As String = ""

    Public ReadOnly Source As DocumentSource = DocumentSource.URL

    Public Property BrandID As Integer = -1
    Public Property FileName As String = ""
    Public Property FileTypeName As String = ""
    Public Property LinkId As Long = -1
    Public Property Text As String = ""
    Public Property TypeId As Long = -1
    Public Property TypeName As String = ""
    Public Property URLFullSize As String = ""
    Public Property URLThumbnail As String = ""
    Public Property URLDocument As String = ""

    ''' <summary>
    ''' Declared without a type, so these properties are Object.
    ''' </summary>
    Public Property BinnaryFullSize = Nothing
    Public Property BinnaryThumbnail = Nothing
#End Region

#Region "Private Properties"
#End Region

#Region "Public Methods"

#End Region

#Region "Public readonly properties"
#End Region

    ''' <summary>
    ''' Joins the trimmed ID and the source name. ID " 12 " with source URL gives "12_URL", so equal
    ''' IDs from different sources get different keys.
    ''' </summary>
    Public ReadOnly Property Key As String
        Get
            Return Me.ID.ToString.Trim & "_" & Source.ToString
        End Get
    End Property

#Region "Private readonly properties and methods"
#End Region

#Region "Constructors"
    Sub New(ID As String, Source As DocumentSource)
        ' Assigns the backing field because the auto-property is ReadOnly.
        Me._ID = ID
        Me.Source = Source
    End Sub

#End Region


End Class
End Namespace
