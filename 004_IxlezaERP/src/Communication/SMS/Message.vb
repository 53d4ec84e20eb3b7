' Immutable holder for an SMS: the prefix, phone number and text are fixed by the constructor and
' only read afterwards.
Namespace Communication.SMS
Public Class Message

    Private _Prefix As String = ""
    Public ReadOnly Property Prefix As String
        Get
            Return _Prefix
        End Get
    End Property

    Private _Phone As String = ""
    Public ReadOnly Property Phone As String
        Get
            Return _Phone
        End Get
    End Property

    Private _Text As String = ""
    Public ReadOnly Property Text As String
        Get
            Return _Text
        End Get
    End Property

    ''' <summary>
    ''' Values are stored as passed, so a Nothing argument replaces the empty-string default.
    ''' </summary>
    Public Sub New(Prefix As String, Phone As String, Text As String)
        _Prefix = Prefix
        _Phone = Phone
        _Text = Text
    End Sub

End Class
End Namespace
