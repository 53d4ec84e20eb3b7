' Plain holders for manufacturer entries: Manufacturers wraps a list that starts empty, and each
' ManufacturerItem has an ID, a name and a state of None, Favorite or Priorized.
Namespace Entities.ACI
    Public Class Manufacturers
        Public Property Items As New List(Of ManufacturerItem)
    End Class

    Public Class ManufacturerItem
        Public Property ID As Long
        Public Property Name As String
        Public Enum States
            None = 0
            Favorite = 1
            Priorized = 2
        End Enum
        Public Property State As States

        Public Sub New(ByVal id As Long, ByVal name As String, ByVal state As States)
            Me.ID = id
            Me.Name = name
            Me.State = state
        End Sub
    End Class
End Namespace
