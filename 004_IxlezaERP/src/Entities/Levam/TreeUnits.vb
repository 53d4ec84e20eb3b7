' Holds one manufacturer, family and model context with a flat list of TreeUnitItem entries, each
' holding only Code, Name, ImageURL and SSD. The constructor starts the list empty for callers to
' fill.
Namespace Entities.Levam

    Public Class TreeUnits

#Region "Members"

        Public Property ManufacturerID As Integer
        Public Property Manufacturer As String
        Public Property Family As String
        Public Property Model As String
        Public Property Items As List(Of TreeUnitItem)

#End Region

#Region "Constructors"

        Public Sub New()

            Items = New List(Of TreeUnitItem)

        End Sub

#End Region

    End Class

    Public Class TreeUnitItem

#Region "Members"

        Public Property Code As String
        Public Property Name As String
        Public Property ImageURL As String
        Public Property SSD As String

#End Region

#Region "Constructors"

        ''' <summary>
        ''' The imageUrl parameter is stored in ImageURL; VB ignores case, so these are the same
        ''' name, which is why Me. is required.
        ''' </summary>
        Public Sub New(ByVal code As String, ByVal name As String, ByVal imageUrl As String, ByVal ssd As String)

            Me.Code = code
            Me.Name = name
            Me.ImageURL = imageUrl
            Me.SSD = ssd

        End Sub

#End Region

    End Class

End Namespace
