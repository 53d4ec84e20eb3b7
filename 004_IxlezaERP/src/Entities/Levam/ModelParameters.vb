' Describes a model's parameter set: an image URL, an SSD string and a list of parameters, each
' with a code, a name, an IsUsed flag and its own option list.
Namespace Entities.Levam
    Public Class ModelParameters
        Public Property Items As New List(Of ModelParameterItem)
        Public Property ImageUrl As String
        Public Property SSD As String
    End Class

    Public Class ModelParameterItem

        Public Property Code As String
        Public Property Name As String
        Public Property IsUsed As Boolean
        Public Property Options As List(Of ModelParameterOptionItem)

        ''' <summary>
        ''' The options list is stored by reference as passed, so it may be Nothing, and later
        ''' changes the caller makes to that list show up here.
        ''' </summary>
        Public Sub New(code As String, name As String, isUsed As Boolean, options As List(Of ModelParameterOptionItem))
            Me.Code = code
            Me.Name = name
            Me.IsUsed = isUsed
            Me.Options = options
        End Sub
    End Class

    Public Class ModelParameterOptionItem
        Public Property Code As String
        Public Property Name As String

        Public Sub New(code As String, name As String)
            Me.Code = code
            Me.Name = name
        End Sub
    End Class
End Namespace
