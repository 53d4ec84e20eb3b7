' Decides for one tax document whether it may be printed, sending it to EET through the UI object
' when the EET application is switched on in the global EET settings. SendTaxDocSingleBase runs
' the send and retries a CertOK result by calling itself until the configured repeat count is
' reached. It reports problems through the ShowMessage event and an optional file log, then writes
' the final response to the database. AutomaticSendEETWithEventWrite wraps it for unattended use,
' turning each status into an event-log entry instead of a UI message. The remaining members hand
' their calls straight to UI.
Imports Ixleza.ERP.Accounting.CZ_EET.Enums
Imports Ixleza.ERP.Accounting.CZ_EET.Structures
Imports Ixleza.ERP.Beacon
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Culture.Translation
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.CashRegister.CZ_EET

Namespace Accounting.CZ_EET

''' <summary>
''' Everything except the two Base64 helpers goes through the inherited UI member. Only
''' SendTaxDocSingleBase checks that UI is set before using it.
''' </summary>
Public Class EETProcessBase
    Inherits UIBase(Of IEETProcess)

    ''' <summary>
    ''' Refreshed from the EETLogging setting on each SendTaxDocSingleBase call and read later in
    ''' that call, including its Catch block. Before the first call it is False.
    ''' </summary>
    Private FileLoggerActive As Boolean = False

    ' define the event
    Public Event ShowMessage(ByVal Title As String, ByVal MessageType As MessageType, ByVal Text As String)

    Public Shared Function ConvertBytesToBase64(bytes As Byte()) As String
        Return Convert.ToBase64String(bytes)
    End Function

    ''' <summary>
    ''' Convert.FromBase64String throws FormatException on malformed input, and nothing here catches
    ''' it.
    ''' </summary>
    Public Shared Function ConvertBase64ToBytes(str As String) As Byte()
        Return Convert.FromBase64String(str)
    End Function

    Public Function GetDebugCert() As Byte()
        Return UI.GetDebugCert
    End Function

    ''' <summary>
    ''' Declared Default, so callers can index the instance directly with a request, as in
    ''' obj(request), to read this flag.
    ''' </summary>
    Default Public ReadOnly Property GetEETSwitchEnabled(DocInfo As EETSendRequest) As Boolean
        Get
            Return UI.GetEETSwitchEnabled(DocInfo)
        End Get
    End Property

    Public ReadOnly Property GetEETTaxDocDisabled(DocInfo As EETSendRequest) As Boolean
        Get
            Return UI.GetEETTaxDocDisabled(DocInfo)
        End Get
    End Property

    ''' <summary>
    ''' Returns the EET response with PrintAllowed decided here. Messages are raised only when
    ''' UIActive is True, and ForceEETDisable is passed unchanged to UI.SendTaxDocSingle.
    ''' RepeatCounter counts attempts and starts at 1.
    ''' </summary>
    Public Function SendTaxDocSingleBase(DOCRequest As EETSendRequest, UIActive As Boolean, ForceEETDisable As Boolean, Optional RepeatCounter As Integer = 1) As EETSendResponse
        Try
            Dim Response = New EETSendResponse
            If UI Is Nothing Then
                ' This throw happens before the logging flag is reloaded, so the Catch block logs
                ' using the value left by the previous call.
                Throw New Exception("EET system is not initialized correctly!")
            End If
            FileLoggerActive = Configuration(Of [Global].EET.EETSettings).O.EETLogging
            If Configuration(Of [Global].EET.EETSettings).O.EETAppActive Then
                Response = UI.SendTaxDocSingle(DOCRequest, ForceEETDisable)
            Else
                ' With EET switched off, nothing is sent and the document may always be printed.
                ' This status skips the retry and database steps below.
                Response.StatusCode = EET_SendStatus.EETInactive
                Response.PrintAllowed = True
            End If
            ' EETInactive and NoDocBreak bypass the status handling, the retries and the database
            ' update entirely.
            If Not (Response.StatusCode = EET_SendStatus.EETInactive _
                Or Response.StatusCode = EET_SendStatus.NoDocBreak) Then
                Select Case Response.StatusCode
                    Case EET_SendStatus.CertOK
                        If Response.EETEnabled Then
                            ' Printing is allowed only when both the BKP and PKP codes were
                            ' produced.
                            If Response.BKP.Length > 0 And Response.PKP.Length > 0 Then
                                Response.PrintAllowed = True
                            Else
                                Response.PrintAllowed = False
                            End If
                            ' Skips the user message and file log on every attempt except the
                            ' last. The retry check further down then sends the document again.
                            If RepeatCounter < Configuration(Of [Global].EET.EETSettings).O.EETRepeatCount Then
                                Exit Select
                            End If

                            ' Reached only on the final attempt, when FIK is still missing. If
                            ' both codes exist, the document can still be issued with PKP;
                            ' otherwise it cannot be printed.
                            If Response.BKP.Length > 0 And Response.PKP.Length > 0 Then
                                If UIActive Then
                                    RaiseEvent ShowMessage("EET Status", MessageType.ERR, Translator.TranslateObject("Nebyl přijat FIK z webové služby EET! Doklad bude vystaven s kódem PKP.") & If(Configuration(Of [Global].EET.EETSettings).O.DebugMode, vbNewLine & vbNewLine & Translator.EnumItem(Response.ErrorCode), ""))
                                End If
                                If FileLoggerActive Then
                                    UI.EETFileLogger(DOCRequest.IDDoc, "CORE: SendTaxDocSingle", "Response status", "Nebyl přijat FIK z webové služby EET! Doklad bude vystaven s kódem PKP.")
                                End If
                            Else
                                If UIActive Then
                                    RaiseEvent ShowMessage("EET Status", MessageType.ERR, Translator.TranslateObject("Chyba webové služby EET! Doklad není možné vytisknout, neboť nebyl vygenerován BKP nebo PKP kód.") & If(Configuration(Of [Global].EET.EETSettings).O.DebugMode, vbNewLine & vbNewLine & Translator.EnumItem(Response.ErrorCode), ""))
                                End If
                                If FileLoggerActive Then
                                    UI.EETFileLogger(DOCRequest.IDDoc, "CORE: SendTaxDocSingle", "Response status", "Chyba webové služby EET! Doklad není možné vytisknout, neboť nebyl vygenerován BKP nebo PKP kód.")
                                End If
                            End If
                        Else
                            Response.PrintAllowed = True
                            If FileLoggerActive Then
                                UI.EETFileLogger(DOCRequest.IDDoc, "CORE: SendTaxDocSingle", "Response status", "Tisk povolen 1")
                            End If
                        End If
                    ' These statuses block printing and show the translated status text.
                    Case EET_SendStatus.CouldNotGetRequestData, EET_SendStatus.CertProblem, EET_SendStatus.CertNoMatch, EET_SendStatus.RequestExpired, EET_SendStatus.CouldNotGetProvozID, EET_SendStatus.CouldNotGetPokladID, EET_SendStatus.EETStorned, EET_SendStatus.SystemError
                        If UIActive Then
                            RaiseEvent ShowMessage("EET Status", MessageType.ERR, Translator.EnumItem(Response.StatusCode))
                        End If
                        Response.PrintAllowed = False
                        If FileLoggerActive Then
                            UI.EETFileLogger(DOCRequest.IDDoc, "CORE: SendTaxDocSingle", "Response status", Translator.EnumItem(Response.StatusCode))
                        End If
                    ' Any other status, for example TaxDocOK or ConnectionProblem, allows
                    ' printing.
                    Case Else
                        Response.PrintAllowed = True
                        If FileLoggerActive Then
                            UI.EETFileLogger(DOCRequest.IDDoc, "CORE: SendTaxDocSingle", "Response status", "Tisk povolen 2")
                        End If
                End Select
                ' Example with EETRepeatCount = 3 and a starting counter of 1: attempts 1 and 2
                ' return CertOK and recurse with counters 2 and 3. Attempt 3 fails 3 < 3, shows
                ' the message and updates the database. A starting counter of 0 never retries and
                ' also never shows the final message, because 0 < 3 exits the Select first.
                If RepeatCounter > 0 AndAlso (Response.StatusCode = EET_SendStatus.CertOK And RepeatCounter < Configuration(Of [Global].EET.EETSettings).O.EETRepeatCount) Then
                    If FileLoggerActive Then
                        UI.EETFileLogger(DOCRequest.IDDoc, "CORE: SendTaxDocSingle", "Opakované odeslání", CStr(RepeatCounter))
                    End If
                    RepeatCounter += 1
                    ' The retry's response replaces this one, so the caller sees only the last
                    ' attempt.
                    Return SendTaxDocSingleBase(DOCRequest, UIActive, ForceEETDisable, RepeatCounter)
                End If
                If FileLoggerActive Then
                    UI.EETFileLogger(DOCRequest.IDDoc, "CORE: SendTaxDocSingle", "Update DB", "")
                End If
                ' Every attempt that reaches here writes its own response to the DB. Attempts that
                ' recursed return the retry's response and do not reach here.
                UI.UpdateEETStatusInDB(Response)
            Else
                ' Reached for EETInactive and NoDocBreak, and always allows printing.
                Response.PrintAllowed = True
                If FileLoggerActive Then
                    UI.EETFileLogger(DOCRequest.IDDoc, "CORE: SendTaxDocSingle", "Response status", "Tisk povolen 3")
                End If
            End If
            Return Response
        Catch ex As Exception
            If FileLoggerActive Then
                UI.EETFileLogger(DOCRequest.IDDoc, "CORE: SendTaxDocSingle", "Systémová chyba", ex.Message)
            End If
            ' The exception is logged and then rethrown. AutomaticSendEETWithEventWrite catches it
            ' and records it as an event.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Passes the certificate, its password and the business IDs to UI. Any exception is logged and
    ''' swallowed, and an empty string is returned instead.
    ''' </summary>
    Public Function VerifyConnectionWithUI(cert() As Byte, certPass As String, EET_IDProvoz As Integer, JePlatce As Boolean, EET_IDPokladna As String, DIC As String) As String
        Try
            Return UI.VerifyConnectionWithUI(cert, certPass, EET_IDProvoz, JePlatce, EET_IDPokladna, DIC)
        Catch ex As Exception
            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' For unattended sending: no UI messages are raised and EET is not force-disabled. The outcome
    ''' is recorded in the event log instead.
    ''' </summary>
    Public Function AutomaticSendEETWithEventWrite(EETRequest As EETSendRequest, Optional RepeatCounter As Integer = 1) As EETSendResponse
        Dim response As New EETSendResponse
        Try
            ' SendTaxDocSingleBase may retry internally, so the status handled below is from the
            ' last attempt.
            response = Me.SendTaxDocSingleBase(EETRequest, False, False, RepeatCounter)
            Select Case response.StatusCode
                Case EET_SendStatus.RequestExpired
                    Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " nelze zpracovat. Expirovala doba k odeslání dokladu.")
                Case EET_SendStatus.CertProblem
                    Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " nelze zpracovat. Problém s EET certifikátem.")
                Case EET_SendStatus.ConnectionProblem
                    Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " nelze zpracovat. Problém s připojením na webovou službu.")
                Case EET_SendStatus.CouldNotGetRequestData
                    Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " nelze zpracovat. Nebylo možné načíst potřebné informace z odesílaného dokladu.")
                Case EET_SendStatus.CouldNotGetProvozID
                    Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " nelze zpracovat. Nebylo možné načíst ID provozovny, přidělené finanční správou.")
                Case EET_SendStatus.CouldNotGetPokladID
                    Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " nelze zpracovat. Nebylo možné načíst ID pokladny.")
                Case EET_SendStatus.SystemError
                    Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " nelze zpracovat. Systémová chyba.")
                ' With EET disabled for the document, CertOK writes no event. When EET is enabled,
                ' the entry depends on whether both BKP and PKP exist (FIK missing) or not (error
                ' code text).
                Case EET_SendStatus.CertOK
                    If response.EETEnabled Then
                        If response.BKP.Length > 0 And response.PKP.Length > 0 Then
                            Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " nebyl zpracován úspěšně. Nebyl přijat kód FIK.")
                        Else
                            Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " nebyl zpracován úspěšně. " & Translator.EnumItem(response.ErrorCode))
                        End If
                    End If
                Case EET_SendStatus.NoDocBreak
                    Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Na Doklad s ID " & EETRequest.IDDoc & " je navázán nejméně jeden pokladní doklad, který již byl odeslaný do EET!")
                Case EET_SendStatus.CorrectlySentAlready
                    Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " byl již dříve úspěšně odeslán.")
                Case EET_SendStatus.EETStorned
                    Controler.UIPrivate.AddEvent(EventsPrivate._warning, "EET: Doklad ID " & EETRequest.IDDoc & " nelze zpracovat, neboť částka dokladu je nulová.")
                Case EET_SendStatus.TaxDocOK
                    Controler.UIPrivate.AddEvent(EventsPrivate._textinfo, "EET: Doklad ID " & EETRequest.IDDoc & " úspěšně odeslán.")
                Case EET_SendStatus.CertNoMatch
                    Controler.UIPrivate.AddEvent(EventsPrivate._errinfo, "EET: Doklad ID " & EETRequest.IDDoc & " nelze zpracovat. DIČ certifikátu neodpovídá DIČ provozovny.")
                ' An inactive EET app writes no event.
                Case EET_SendStatus.EETInactive
            End Select
            Return response
        Catch ex As Exception
            ' If SendTaxDocSingleBase threw, the response is still the fresh default object
            ' created above. Printing is then disallowed on it.
            Controler.UIPrivate.AddEvent(EventsPrivate._errinfo, "EET: Doklad ID " & EETRequest.IDDoc & " nelze odeslat. Systémová chyba." & ControlChars.NewLine & ex.ToString)
            response.PrintAllowed = False
            Return response
        End Try
    End Function

End Class
End Namespace
