Imports Ixleza.ERP.Errors

Namespace Payments
    ''' <summary>
    ''' User Interface for Payment
    ''' </summary>
    Public Class Payment 'Napojení na GUI
        Inherits UIBase(Of IPayment)

        Sub New()
        End Sub

        ''' <summary>
        ''' Open Payment
        ''' </summary>
        ''' <param name="IDDocument">ID Documentu</param>
        Public Shared Sub Open(ByVal IDDocument As Int32)

            ' Open only forwards to the injected UI. When none is set, the call is logged and
            ' returns without raising an exception.
            If Not UI Is Nothing Then
                UI.Open(IDDocument)
            Else
                Ixleza.ERP.Errors.Logger.LogEx(New System.Exception("UI not injected"), Reflection.MethodBase.GetCurrentMethod())
            End If
        End Sub

        ''' <summary>
        ''' True only when the PaymentMethods member itself carries the WireTransferCustomerOnly
        ''' attribute. The member is found by its name, taken from Payment.ToString.
        ''' </summary>
        Public Shared ReadOnly Property PaymentForWireTransferCustomerOnly(ByVal Payment As PaymentMethods) As Boolean
            Get
                Dim WireTransfrCustomerOnly = Reflection.CustomAttributeExtensions.GetCustomAttribute(GetType(PaymentMethods).GetField(Payment.ToString), GetType(WireTransferCustomerOnly))
                If WireTransfrCustomerOnly IsNot Nothing Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Podle ID vrati Nazev platebni metody
        ''' </summary>
        ''' <param name="ID">Id Platebni metody</param>
        ''' <returns>String Nazev platebni metody</returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property PaymentMethodName(ByVal ID As Int32) As String
            Get
                Try
                    Using SQL As New NSCore.SQLClient.SQLCommand
                        ' The translator takes a SQL expression rather than a value, so the ID is
                        ' passed as the text "(SELECT id)".
                        SQL.CommandText = "SELECT " & Culture.Translation.SQLTranslator.TSQLPaymentMethod("(SELECT " & ID & ")", "Name") & " "
                        Return SQL.ScalarString.Trim
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
                    ' On failure the caller gets a translated placeholder text instead of an
                    ' exception.
                    Return Culture.Translation.Translator.TranslateObject("(chyba při načtení)")
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Podle ID vrati nazev typu platby
        ''' </summary>
        ''' <param name="ID">int ID Typu platby</param>
        ''' <returns>String Nazev Typu platby</returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property PaymentTypeName(ByVal ID As Int32) As String
            Get
                Try
                    Using SQL As New NSCore.SQLClient.SQLCommand
                        SQL.CommandText = "SELECT " & Culture.Translation.SQLTranslator.TSQLPaymentType("(SELECT " & ID & ")", "Name") & " "
                        Return SQL.ScalarString.Trim
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
                    Return Culture.Translation.Translator.TranslateObject("(chyba při načtení)")
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Podle ID zjisti, zda se jedna o pouze docasny doklad napr. prijata plateb v pokladne
        ''' </summary>
        ''' <param name="ID">int ID Typu platby</param>
        ''' <returns>boolean TRUE pokud se jedna o docasny doklad</returns>
        ''' <remarks></remarks>
        Public Shared Property IsTemporary(ByVal ID As Int32) As Boolean
            Get
                Try
                    Using SQL As New NSCore.SQLClient.SQLCommand
                        ' A NULL IsTemporary reads as 0, and only a stored value of exactly 1
                        ' counts as temporary.
                        SQL.CommandText = "SELECT isnull(IsTemporary,0) FROM DOKLADY_Uhrady with (nolock) WHERE ID=" & ID
                        Return (SQL.ScalarInt32(0) = 1)
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
                    ' A read error is logged and reported as not temporary.
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                Try
                    Using SQL As New NSCore.SQLClient.SQLCommand
                        SQL.CommandText = "UPDATE DOKLADY_Uhrady SET IsTemporary=" & IIf(value, 1, 0) & " WHERE ID=" & ID
                        ' Errors are logged and swallowed, so a failed write is not reported to
                        ' the caller.
                        SQL.ExecuteNonQuery()
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Odstraní pravděpodobně chybnou platbu, která i přesto alespoň jednou vypadne.
        ''' </summary>
        ''' <param name="ID"></param>
        ''' <param name="DeleteDependent"></param>
        ''' <returns></returns>
        Public Shared Function Delete(ByVal ID As Integer, DeleteDependent As Boolean) As NSCore.General.DeleteRecordResult

            ' Checks run in order: access right, closed period, then the dependent documents. The
            ' payment row itself is deleted only after all of them pass.
            If Not Users.Access.Controler.OveritOpravneni(Users.Access.AccessRightsList.Doklady_Pokladna_Hlavicka_Odstranit, False) Then
                Return New NSCore.General.DeleteRecordResult(False, "Access denied")
            End If
            ' The closed-period test uses the payment's stored date. Datum falls back to the
            ' current time when the row or the date is missing.
            If Locking.Uzamceno(Datum(ID), Locking.GetStredisko(ID, LockingAgendaType.Uhrada)) Then
                Return New NSCore.General.DeleteRecordResult(False, "Payment is within closed period and can not be deleted.")
            End If
            ' Linked cash documents are removed before the payment row. If that step reports
            ' failure, the payment row is kept.
            If DeleteDependent Then
                Dim result As NSCore.General.DeleteRecordResult = DeleteConnectedDocuments(ID)
                If result.Success = False Then Return result
            End If
            Try
                Using SQL As New NSCore.SQLClient.SQLCommand
                    SQL.CommandText = "DELETE DOKLADY_Uhrady WHERE ID=" & ID
                    SQL.ExecuteNonQuery()
                End Using
                Return New NSCore.General.DeleteRecordResult(True)
            Catch ex As Exception
                Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
                ' A failure is returned as the exception message in the result instead of being
                ' thrown.
                Return New NSCore.General.DeleteRecordResult(False, ex.Message.ToString)
            End Try
        End Function
        ''' <summary>
        ''' Metoda, která smaže navázané platby. Metoda je použita, v tom případě, že máme doklad, který auto spáruje, nebo chybně spáruje platby na dané faktuře.
        ''' </summary>
        ''' <param name="ID"></param>
        ''' <returns></returns>
        Private Shared Function DeleteConnectedDocuments(ByVal ID As Integer) As NSCore.General.DeleteRecordResult
            If Not Users.Access.Controler.OveritOpravneni(Users.Access.AccessRightsList.Doklady_Pokladna_Hlavicka_Odstranit) Then
                Return New NSCore.General.DeleteRecordResult(False, "No access right")
            End If
            Try
                Using SQL As New NSCore.SQLClient.SQLCommand
                    Dim SQLReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    'Zde je třeba vyřešit, že uživatel nebudé moci smazat zúčtěno, pokud je doklad stornován přes fiskální zařízení
                    If Documents.Invoices.Issued.Invoice.TisknutoFM(IDDocument(ID)) Then Return New NSCore.General.DeleteRecordResult(False, "Printed on fiscal.")

                    ' Linked IDs are collected first and de-duplicated. This way every check in
                    ' the first loop runs before the second loop deletes anything.
                    Dim LinkedPayments As New List(Of Int32)
                    ' Only links of the types PrijmovyDoklad and ZalohovaPlatba are
                    ' followed.
                    SQL.CommandText = "SELECT ID_Uhrada FROM DOKLADY_Uhrady with (nolock) WHERE ID=" & ID & " AND ID_Uhrada_Typ in (" & PaymentDocTypes.PrijmovyDoklad & "," & PaymentDocTypes.ZalohovaPlatba & ") and ID_Uhrada is not null "
                    SQLReader = SQL.ExecuteReader
                    Do While SQLReader.Read
                        If Not LinkedPayments.Contains(SQLReader("ID_Uhrada")) Then
                            LinkedPayments.Add(SQLReader("ID_Uhrada"))
                        End If
                    Loop
                    ' The reader is closed before the same command object is reused for the scalar
                    ' and delete statements below.
                    SQLReader.Close()

                    ' A linked document printed through EET or the fiscal module, or shared with
                    ' another payment, aborts the whole call.
                    For Each PaymenID As Int32 In LinkedPayments
                        'Kdyz je uz pokladak vystaveny a tisknuty pres EET, nebo  neni jeste vystaven
                        'Po vystaveni a tisku proti nemu nelze delat nic na rovni response a request
                        'A po vystaveni pro nich nelze udelat ani rozpad a uhradu.
                        If CashDesk.CashDocument.TisknutoEET(PaymenID) Then
                            ' Debug mode changes only the message; the deletion is refused either
                            ' way.
                            If Config.Configuration(Of Config.Global.EET.EETSettings).O.DebugMode Then
                                Return New NSCore.General.DeleteRecordResult(False, "DEBUG MODE: Pokladní doklad je tisknut přes EET a nelze ho tedy odstranit. (V debug módu je akce povolena - později bude zakázána)")
                            Else
                                Return New NSCore.General.DeleteRecordResult(False, "Pokladní doklad je tisknut přes EET a nelze ho tedy odstranit")
                            End If

                        End If
                        If CashDesk.CashDocument.TisknutoFM(PaymenID) Then Return New NSCore.General.DeleteRecordResult(False, "Pokladní doklad je tisknut přes fiskální modul a nelze ho tedy odstranit")
                        ' Counts other payments pointing at the same cash document. Deleting the
                        ' document would leave those payments without it.
                        SQL.CommandText = "SELECT Count(ID) FROM DOKLADY_Uhrady with (nolock) WHERE ID_Uhrada=" & PaymenID & " AND ID !=" & ID & " AND ID_Uhrada_Typ in (" & PaymentDocTypes.PrijmovyDoklad & "," & PaymentDocTypes.ZalohovaPlatba & ")"
                        If SQL.ScalarInt32 > 0 Then Return New NSCore.General.DeleteRecordResult(False, "Pokladní doklad má vazbu na více daňových dokladů a nelze ho tedy odstranit.")
                    Next
                    For Each PaymenID As Int32 In LinkedPayments
                        SQL.CommandText = ""
                        ' Each linked document's row and its EET sales records, matched by the
                        ' Uhrada document type, are deleted in one batch.
                        SQL.CommandText &= vbNewLine & "DELETE DOKLADY_PrijmoveDoklady WHERE ID=" & PaymenID & " "
                        SQL.CommandText &= vbNewLine & "DELETE CS_EET_Trzby WHERE TypDokladu=" & CType(DocumentTypeList.Uhrada, Int32) & " AND ID_Doklad=" & PaymenID & " "
                        SQL.ExecuteNonQuery()
                    Next
                End Using
                Return New NSCore.General.DeleteRecordResult(True)
            Catch ex As Exception
                Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
                Return New NSCore.General.DeleteRecordResult(False, ex.Message.ToString)
            End Try
        End Function

        ''' <summary>
        ''' Odstrani platbu kterou zadal uzivatel pomoci gui-ckem Uhrada
        ''' </summary>
        ''' <param name="IDPayment">int ID Platby, ktera se ma odstranit</param>
        ''' <returns>boolen TRUE kdyz se pres povedlo odstranit, FALSE kdyz se nepovedlo</returns>
        ''' <remarks></remarks>
        Public Shared Function DeleteByPaymentID(ByVal IDPayment As Int32) As Boolean

            If Not Users.Access.Controler.OveritOpravneni(Users.Access.AccessRightsList.Doklady_Pokladna_Hlavicka_Odstranit) Then
                Return False
            End If

            Try
                Using SQL As New NSCore.SQLClient.SQLCommand
                    ' Deletes every payment row whose ID_Uhrada equals IDPayment with one of the
                    ' two linked types, not the row whose ID is IDPayment. It also returns True
                    ' when no row matched.
                    SQL.CommandText = "DELETE DOKLADY_Uhrady  WHERE ID_Uhrada=" & IDPayment & " AND ID_Uhrada_Typ in (" & PaymentDocTypes.PrijmovyDoklad & "," & PaymentDocTypes.ZalohovaPlatba & ")"
                    SQL.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As Exception
                Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Pro ID platby vraci ID Cislo dokladu, pod kterym se nachazi hlavicka
        ''' </summary>
        ''' <param name="ID">int ID Platby, ktera jeste nebyla spárována s daňovým dokladem</param>
        ''' <returns>int ID dokladu z tabulky DOKLADY_PrijmoveDoklady, pod kterym je polozka v DOKLADY_Hlavicky</returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property IDDocument(ByVal ID As Int32) As Int32
            Get
                Try
                    Using SQL As New NSCore.SQLClient.SQLCommand("SELECT ID_Doklad FROM DOKLADY_Uhrady WITH (NOLOCK) WHERE ID=" & ID)
                        ' A missing row (default -1) and a stored 0 both end up as -1, so callers
                        ' test a single sentinel.
                        Dim ReturnValue As Int32 = SQL.ScalarInt32(-1)
                        If ReturnValue = 0 Then
                            ReturnValue = -1
                        End If
                        Return ReturnValue
                    End Using
                Catch ex As Exception
                    ' Errors propagate to the caller here, unlike the other lookups in this class.
                    Throw ex
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Vrati podle ID zaznamu datum vlozeni platby
        ''' </summary>
        ''' <param name="ID">int ID platby v tabulke DOKLADY_Uhrady</param>
        ''' <returns>DateTime datum vlozeni platby (neni to datum zaúčtování)</returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Datum(ByVal ID As Int32) As Date
            Get
                Try
                    Using SQL As New NSCore.SQLClient.SQLCommand
                        Dim SQLReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                        SQL.CommandText = "SELECT Datum FROM DOKLADY_Uhrady with (nolock) WHERE ID=" & ID
                        SQLReader = SQL.ExecuteReader
                        If SQLReader.Read Then
                            If SQLReader("Datum") IsNot DBNull.Value Then
                                ' Assigning to the property name sets the return value. A missing
                                ' row or a NULL date falls back to the current time, and Delete
                                ' then uses that time for its closed-period check.
                                Datum = CDate(SQLReader("Datum"))
                            Else
                                Datum = Date.Now
                            End If
                        Else
                            Datum = Date.Now
                        End If
                        SQLReader.Close()
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                    Return Date.Now
                End Try
            End Get
        End Property
    End Class
End Namespace
