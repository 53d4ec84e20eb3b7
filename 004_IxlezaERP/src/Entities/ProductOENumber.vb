' Pairs an OE number string with the name of its manufacturer.
Namespace Entities
<Serializable>
Public Class ProductOENumber

#Region " Properties "

    Public Property OENumber As String

    Public Property Manufacturer As String

#End Region ' Properties

#Region " Constructors "

    ''' <summary>
    ''' Leaves OENumber and Manufacturer as Nothing until they are set.
    ''' </summary>
    Sub New()

    End Sub

    Sub New(oeNumber As String, manufacturer As String)
        Me.OENumber = oeNumber
        Me.Manufacturer = manufacturer
    End Sub

#End Region ' Constructors

End Class
End Namespace
