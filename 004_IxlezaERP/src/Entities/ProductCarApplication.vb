' Pairs a car model with its manufacturer, both stored as strings.
Namespace Entities
<Serializable>
Public Class ProductCarApplication

#Region " Properties "

    Public Property Model As String

    Public Property Manufacturer As String

#End Region ' Properties

#Region " Constructors "

    ''' <summary>
    ''' Leaves both Model and Manufacturer as Nothing.
    ''' </summary>
    Sub New()

    End Sub

    Sub New(model As String, manufacturer As String)
        Me.Model = model
        Me.Manufacturer = manufacturer
    End Sub

#End Region ' Constructors

End Class
End Namespace
