' Event arguments carrying a single Credentials string passed to the constructor.
Namespace Entities
    Public Class UserChangeArgs
        Inherits EventArgs
        Public Property Credentials As String

        Public Sub New(credentials As String)
            Me.Credentials = credentials
        End Sub
    End Class
End Namespace
