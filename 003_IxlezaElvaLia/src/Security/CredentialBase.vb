' Base credential holding either a login and password or a key card, with Type recording which
' constructor ran. Subclasses must override Authorize and AuthorizeAsync, because the base
' versions only throw.
Namespace Security
Public MustInherit Class CredentialBase
    ''' <summary>
    ''' Type defaults to UserPassword, but each constructor sets it explicitly.
    ''' </summary>
    Private _Type As AuthorizeMethods = AuthorizeMethods.UserPassword
    Public ReadOnly Property Type As AuthorizeMethods
        Get
            Return _Type
        End Get
    End Property

    Private _Login As String = ""
    Public ReadOnly Property Login As String
        Get
            Return _Login
        End Get
    End Property
    Private _Password As String = ""
    Public ReadOnly Property Password As String
        Get
            Return _Password
        End Get
    End Property

    Sub New(Login As String, Password As String)
        _Type = AuthorizeMethods.UserPassword
        _Login = Login
        _Password = Password
    End Sub

    Private _Card As KeyCard = Nothing
    Public ReadOnly Property Card As KeyCard
        Get
            Return _Card
        End Get
    End Property

    ''' <summary>
    ''' A card-built credential keeps empty Login and Password, and a password-built one keeps Card
    ''' as Nothing.
    ''' </summary>
    Sub New(Card As KeyCard)
        _Type = AuthorizeMethods.KeyCard
        _Card = Card
    End Sub

    Public Overridable Function Authorize() As AuthorizeResult
        Throw New Exception("Class must be inherited")
    End Function


    ''' <summary>
    ''' Because this is Async, the exception is stored in the returned task and surfaces on await,
    ''' not at the call.
    ''' </summary>
    Public Overridable Async Function AuthorizeAsync() As Task(Of AuthorizeResult)
        Throw New Exception("Class must be inherited")
    End Function

End Class
End Namespace
