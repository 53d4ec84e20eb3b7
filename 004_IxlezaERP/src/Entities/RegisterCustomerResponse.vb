' Collects a registration outcome: IsValid starts False, and ErrorText and AfterRegistrationURL
' stay Nothing until a caller sets them.
Namespace Entities
<Serializable>
Public Class RegisterCustomerResponse

#Region "Properties"

    Public Property ErrorText() As String
    Public Property AfterRegistrationURL() As String
    Public Property IsValid() As Boolean

#End Region

#Region "Constructors"

    Public Sub New()
        Me.IsValid = False
    End Sub

#End Region

End Class
End Namespace
