' Holds a postal address as plain settable properties, with constructors that fill it either with
' a state name only or with both a numeric state ID and a name.
Namespace Entities
<Serializable>
Public Class Address

#Region "Properties"

    Public Property Street() As String
    Public Property City() As String
    Public Property ZIPCode() As String
    Public Property Region() As String
    Public Property StateID() As Integer
    Public Property State() As String

#End Region

#Region "Constructors"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Leaves StateID at 0. Nothing ties the ID to the State text, so the two can disagree.
    ''' </summary>
    Public Sub New(ByVal street As String, ByVal city As String, ByVal zipCode As String, ByVal region As String, ByVal state As String)
        Me.Street = street
        Me.City = city
        Me.ZIPCode = zipCode
        Me.Region = region
        Me.State = state
    End Sub

    Public Sub New(ByVal street As String, ByVal city As String, ByVal zipCode As String, ByVal region As String, ByVal stateID As Integer, ByVal state As String)
        Me.Street = street
        Me.City = city
        Me.ZIPCode = zipCode
        Me.Region = region
        Me.StateID = stateID
        Me.State = state
    End Sub

#End Region

End Class
End Namespace
