' Specializes the shared SMS response type without adding any members.
Namespace Communication.SMS
Public Class Response
    Inherits NSCore.Communication.SMS.Response

End Class
End Namespace
