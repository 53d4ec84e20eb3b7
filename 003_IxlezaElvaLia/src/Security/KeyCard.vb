' Holds a changeable token string, which the constructor assigns through the Token setter.
Namespace Security
Public Class KeyCard

    Private _Token As String = ""

    Public Property Token As String
        Get
            Return _Token
        End Get
        Set(value As String)
            _Token = value
        End Set
    End Property

    Public Sub New(Token As String)
        Me.Token = Token

    End Sub

End Class
End Namespace
