' Declares the contract for EET handling of tax documents. A caller describes a document with an
' EETSendRequest, can read whether EET is disabled or switched on for it, and sends it with
' SendTaxDocSingle, which returns an EETSendResponse. UpdateEETStatusInDB takes that response type
' as its input. The remaining members cover connection checks, error-code text, a certificate and
' file logging.
Namespace Accounting.CZ_EET
    Public Interface IEETProcess

        ReadOnly Property GetEETTaxDocDisabled(DocInfo As Structures.EETSendRequest) As Boolean
        ''' <summary>
        ''' As the Default property, an implementation can be read by indexing it directly with a
        ''' request, for example proc(request), without naming the property.
        ''' </summary>
        Default ReadOnly Property GetEETSwitchEnabled(DocInfo As Structures.EETSendRequest) As Boolean

        Function SendTaxDocSingle(DOCInfo As Structures.EETSendRequest, Optional ForceEETDisabled As Boolean = False) As Structures.EETSendResponse

        ''' <summary>
        ''' Update stavu pro tisk v databazi
        ''' </summary>
        Sub UpdateEETStatusInDB(EETResponse As Structures.EETSendResponse)

        ''' <summary>
        ''' Ověření spojení
        ''' </summary>
        Function VerifyConnectionWithUI(cert As Byte(), certPass As String, EET_IDProvoz As Integer, JePlatce As Boolean, EET_IDPokl As String, DIC As String) As String
        Function EET_ErrorCode_Resolver(nID As Integer) As String

        Function GetDebugCert() As Byte()

        Sub EETFileLogger(DocID As Integer, Funkce As String, Krok As String, Text As String)

    End Interface
End Namespace
