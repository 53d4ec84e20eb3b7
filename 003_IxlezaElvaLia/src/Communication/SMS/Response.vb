' Carries an SMS send outcome; StatusCode stays _NA until SendMessage assigns one.
Imports Ixleza.ElvaLia.Communication.SMS


Namespace Communication.SMS
    Public Class Response
        Public Property StatusCode As SMSGateResponseCode = SMSGateResponseCode._NA
        Public Property ErrorDetails As String = ""
    End Class

End Namespace
