' Holds an email address and phone number; the parameterless constructor leaves both Nothing until
' they are assigned.
Namespace Entities

    Public Class ContactInformation

#Region "Properties"

        Public Property Email As String

        Public Property PhoneNumber As String

#End Region

#Region "Constructor"

        Public Sub New()

        End Sub

        Public Sub New(email As String, phoneNumber As String)

            Me.Email = email
            Me.PhoneNumber = phoneNumber

        End Sub

#End Region

    End Class

End Namespace
