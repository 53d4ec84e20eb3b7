' Reports third-party login and merge outcomes as a validity flag plus HTML or error text; each
' string constructor marks the result invalid.
Namespace Entities
Public Class LoginWith3rdPartyAuthServiceResponse

#Region "Properties"

    Public Property IsValid() As Boolean
    Public Property HTMLContent() As String

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves HTMLContent Nothing. A Boolean argument picks this overload, and a string argument
    ''' picks the invalid-with-content one.
    ''' </summary>
    Public Sub New(ByVal isValid As Boolean)
        Me.IsValid = isValid
    End Sub

    Public Sub New(ByVal htmlContent As String)
        Me.IsValid = False
        Me.HTMLContent = htmlContent
    End Sub

#End Region

End Class

Public Class MergeWith3rdPartyAuthServiceResponse

#Region "Properties"

    Public Property IsValid() As Boolean
    Public Property ErrorText() As String

#End Region

#Region "Constructors"

    Public Sub New(ByVal isValid As Boolean)
        Me.IsValid = isValid
    End Sub

    Public Sub New(ByVal errorText As String)
        Me.IsValid = False
        Me.ErrorText = errorText
    End Sub

#End Region

End Class
End Namespace
