' Holds a list of manufacturer records, each a ManufacturerItem built through its full constructor
' with an ID, Code, Name, Version and four Boolean flags; the container only starts the list, and
' callers fill it.
Namespace Entities.Levam

    Public Class Manufacturers

#Region "Members"

        Public Property Items As List(Of ManufacturerItem)

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Items is created empty here, so a new Manufacturers accepts Add calls at once and
        ''' enumerates as zero items instead of failing.
        ''' </summary>
        Public Sub New()
            Items = New List(Of ManufacturerItem)
        End Sub

#End Region

    End Class

    Public Class ManufacturerItem

#Region "Members"

        Public Property ID As Integer
        Public Property Code As String
        Public Property Name As String
        Public Property FrameSearch As Boolean
        Public Property VINSearch As Boolean
        Public Property ParameterSearch As Boolean
        Public Property QuickGroup As Boolean
        Public Property Version As String

#End Region

#Region "Constructors"

        Public Sub New(ByVal id As Integer, ByVal code As String, ByVal name As String,
                       ByVal frameSearch As Boolean, ByVal vinSearch As Boolean,
                       ByVal parameterSearch As Boolean, ByVal quickGroup As Boolean,
                       ByVal version As String)

            ' Me. is needed because VB names ignore case, so each parameter hides the property
            ' that shares its name.
            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.FrameSearch = frameSearch
            Me.VINSearch = vinSearch
            Me.ParameterSearch = parameterSearch
            Me.QuickGroup = quickGroup
            Me.Version = version

        End Sub

#End Region

    End Class

End Namespace
