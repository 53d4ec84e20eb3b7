' Plain value types that carry data to and from the EET process. EETSendRequest identifies a
' document and its sales date, EETSendResponse holds the send result with codes, identifiers and
' print permission, and CertCheck holds the results of inspecting a certificate. Because they are
' structures, assignment copies them, so setting a field on a copy leaves the caller's value
' unchanged.
Imports Ixleza.ElvaLia.CashRegister.CZ_EET

Namespace Accounting.CZ_EET.Structures
    Public Structure EETSendRequest
        Public IDDoc As Integer
        Public TypDoc As EET_DOC_Type
        Public DatTrzby As DateTime
    End Structure

    Public Structure EETSendResponse
        Public IDDoc As Integer
        Public DocType As EET_DOC_Type
        Public EETEnabled As Boolean
        Public VATPayer As Boolean
        Public EETBranchID As Integer
        Public EETCashID As String
        Public DatSend As DateTime
        Public DatTrzby As DateTime
        Public ErrorCode As EET_ErrCode
        Public StatusCode As EET_SendStatus
        Public UUID As String
        Public EETMode As EET_Mode
        Public FIK As String
        Public BKP As String
        Public PKP As String
        Public PrintAllowed As Boolean
    End Structure

    Public Structure CertCheck
        Public PrivateKey As Boolean
        Public DIC As String
        Public Country As String
        Public CertOk As Boolean
        Public KeyExchangeAlgm As String
        Public KeyLength As Integer
    End Structure

End Namespace
