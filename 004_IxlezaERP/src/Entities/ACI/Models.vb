' Models wraps a list of ModelItem entries that starts empty; each entry's ID, name and
' Manufactured string are set together by its single constructor.
Namespace Entities.ACI
    Public Class Models
        Public Property Items As New List(Of ModelItem)
    End Class

    Public Class ModelItem
        Public Property ID As Long
        Public Property Name As String
        Public Property Manufactured As String

        Public Sub New(ByVal id As Long, ByVal name As String, ByVal manufactured As String)
            Me.ID = id
            Me.Name = name
            Me.Manufactured = manufactured
        End Sub
    End Class
End Namespace
