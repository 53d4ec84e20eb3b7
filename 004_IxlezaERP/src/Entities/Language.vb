' Describes one language by ID, display name and three code strings, built either empty or from
' all five values at once.
Namespace Entities
Public Class Language
    Public Property ID As Integer
    Public Property Name As String
    Public Property Code As String
    Public Property ISOCode As String
    Public Property LocaleCode As String

    ''' <summary>
    ''' Marks an unset language with ID -1 and empty strings rather than Nothing, so callers can
    ''' read the strings without null checks.
    ''' </summary>
    Public Sub New()
        ID = -1
        Name = String.Empty
        Code = String.Empty
        ISOCode = String.Empty
        LocaleCode = String.Empty
    End Sub

    Public Sub New(id As Integer, name As String, code As String, isoCode As String, localeCode As String)
        Me.ID = id
        Me.Name = name
        Me.Code = code
        Me.ISOCode = isoCode
        Me.LocaleCode = localeCode
    End Sub
End Class
End Namespace
