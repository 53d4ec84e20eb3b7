' Event arguments carrying a username and password, both set only through the constructor.
Namespace Entities
    Public Class LoginArgs
        Inherits EventArgs
#Region "Properties"
        Public Property Username As String
        Public Property Password As String

#End Region
        Public Sub New(userName As String, password As String)
            Me.Username = userName
            Me.Password = password
        End Sub
    End Class
End Namespace
