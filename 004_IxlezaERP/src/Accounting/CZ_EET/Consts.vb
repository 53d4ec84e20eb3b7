' Fixed settings for the Czech EET SOAP service: a test endpoint and a production endpoint, a test
' DIC, and two expiry periods whose units the code does not state.
Namespace Accounting.CZ_EET
    Public Class Consts
        Public Shared ReadOnly Property EETURLDebug As String = "https://pg.eet.cz:443/eet/services/EETServiceSOAP/v3"
        Public Shared ReadOnly Property EETURL As String = "https://prod.eet.cz:443/eet/services/EETServiceSOAP/v3"
        Public Shared ReadOnly Property DebugDIC As String = "CZ1212121218"
        Public Shared ReadOnly Property ExpTimeInSimpleMode As Integer = 7200
        Public Shared ReadOnly Property ExpTimeInStandardMode As Integer = 2880
    End Class
End Namespace
