' Specializes the shared SMTP type under this namespace, adding no members.
Namespace Communication.Email
Public Class SMTP
    Inherits NSCore.Communication.Email.SMTP

End Class
End Namespace
