' Groups a manufacturer's models into named families, each ModelFamilyItem carrying its own
' ModelItem list, and GetModels picks one family's list by name.
Namespace Entities.Levam

    Public Class Models

#Region "Members"

        Public Property Manufacturer As String
        Public Property Items As List(Of ModelFamilyItem)

#End Region

#Region "Methods"

        ''' <summary>
        ''' Returns the Models of the first family whose Name equals modelCode and falls back to the
        ''' first family when none does, so an unknown code such as "XYZ" yields Items(0).Models. An
        ''' empty Items makes First throw InvalidOperationException. Under VB string equality a
        ''' Nothing modelCode matches an empty or Nothing Name.
        ''' </summary>
        Public Function GetModels(ByVal modelCode As String) As List(Of ModelItem)
            If Items.Exists(Function(x) x.Name = modelCode) Then
                Return Items.Find(Function(x) x.Name = modelCode).Models
            Else
                Return Items.First.Models
            End If
        End Function

#End Region

#Region "Constructors"

        Public Sub New()

            Items = New List(Of ModelFamilyItem)

        End Sub

#End Region

    End Class

    Public Class ModelFamilyItem

#Region "Members"

        Public Property Name As String
        Public Property ImageUrl As String
        Public Property Models As List(Of ModelItem)

#End Region

#Region "Constructors"

        Public Sub New(ByVal name As String, ByVal imageUrl As String, ByVal models As List(Of ModelItem))

            Me.Name = name
            Me.ImageUrl = imageUrl
            Me.Models = models

        End Sub

#End Region

    End Class

    Public Class ModelItem

#Region "Members"

        Public Property Name As String
        Public Property ImageUrl As String

#End Region

#Region "Constructors"

        Public Sub New(ByVal name As String, ByVal imageUrl As String)

            Me.Name = name
            Me.ImageUrl = imageUrl

        End Sub

#End Region

    End Class

End Namespace
