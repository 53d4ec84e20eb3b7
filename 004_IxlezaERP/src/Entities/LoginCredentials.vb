' Holds an ID, username and password together; the constructor sets all three, and each can be
' changed later through its public setter.
Namespace Entities
Public Class LoginCredentials
	Public Property ID As Integer
	Public Property Username() As String
	Public Property [Password]() As String

	Public Sub New(ByVal id As Integer, ByVal username As String, ByVal [password] As String)
        Me.ID = id
        Me.Username = username
        Me.Password = [password]
    End Sub
End Class
End Namespace
