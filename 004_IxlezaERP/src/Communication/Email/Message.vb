' Specializes the shared email message type without adding any members.
Namespace Communication.Email
Public Class Message
    Inherits NSCore.Communication.Email.Message
End Class
End Namespace
