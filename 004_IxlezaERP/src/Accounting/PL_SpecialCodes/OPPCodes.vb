' Stores OPP codes as one comma-separated text column, either per document in DOKLADY_CustomInfo
' or per contact in SYSTEM_KONTAKTY_CustomInfo (separate supplier and customer columns), and
' resolves those codes to ID and description records from CS_PL_OPPCodes. SplitPaymentUpdate does
' a read-modify-write of a document's string: it reads it through GetOPPCodesString, adds or
' removes the MPP entry, and writes it back through SetOPPCodes. The writers update an existing
' row or insert a new one whose ID is one above the table's current maximum. SplitPayment keeps a
' separate boolean in DOKLADY_CustomInfo, set by its own calls apart from the MPP entry in the
' code list.
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Database
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports System.Reflection

Namespace Accounting.PL_SpecialCodes

    ''' <summary>
    ''' Rozšíření pro podporu kódů OPP.
    ''' </summary>
    Public Class OPPCodes

        ''' <summary>
        ''' Chooses the table and column that GetOPPCodesList reads and SetOPPCodes writes. With a
        ''' value outside 1–3 no Case matches: SetOPPCodes executes nothing, and GetOPPCodesList
        ''' keeps an empty command text.
        ''' </summary>
        Public Enum TableType
            DOCUMENTS = 1
            PARTNERS_SUPPLIER = 2
            PARTNERS_CUSTOMER = 3
        End Enum

        ''' <summary>
        ''' The defaults (ID -1, empty strings) are what GetMPPCodeInfo returns when no MPP row
        ''' exists.
        ''' </summary>
        Public Class OPPInfo
            Public Property ID As Int32 = -1
            Public Property OPPCode As String = ""
            Public Property Description As String = ""
        End Class

        ''' <summary>
        ''' Získání záznamu s kódem mechanizmu podzielonej płatności (MPP - mechanizm podzielonej płatności).
        ''' </summary>
        Public Shared ReadOnly Property GetMPPCodeInfo() As OPPInfo
            Get
                ' This getter has no error handling, so database errors reach the caller unlogged.
                Dim tmpResult As New PL_SpecialCodes.OPPCodes.OPPInfo

                Using cmd As New SQLCommand
                    cmd.CommandText = "SELECT * FROM CS_PL_OPPCodes with (nolock) WHERE OPPCode LIKE 'MPP'"

                    ' Only the first matching row is used. OPPCode is filled with the literal
                    ' "MPP" rather than the stored value.
                    If cmd.Read Then
                        tmpResult.OPPCode = "MPP"
                        ' The ID goes through a string and the ToInt32 extension; a missing column
                        ' yields -1.
                        tmpResult.ID = cmd.Reader("ID", -1).ToString.ToInt32
                        tmpResult.Description = cmd.Reader("Description", "")
                    End If
                End Using

                Return tmpResult
            End Get
        End Property

        ''' <summary>
        ''' Načtení kódů OPP pro doklad jako čárkou oddělený string.
        ''' </summary>
        Public Shared ReadOnly Property GetOPPCodesString(IDDoklad As Int32) As String
            Get
                Try
                    Using cmd = New SQLCommand("SELECT OPPCodes FROM DOKLADY_CustomInfo with (nolock) WHERE ID_Doklad=" & IDDoklad)
                        ' Trim makes a whitespace-only column read as "", so callers' Length > 0
                        ' tests treat it as no codes. A missing row also gives "".
                        Return cmd.ScalarString("").Trim
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Throw
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Aktualizace kódu MPP (mechanizm podzielonej płatności).
        ''' </summary>
        Public Shared Sub SplitPaymentUpdate(ID As Int32, SplitPaymentActive As Boolean)
            Try
                Dim tmpCurrentOPPs As String = PL_SpecialCodes.OPPCodes.GetOPPCodesString(ID)
                Dim tmpCurrentOPPList As New List(Of String)

                'List All Current OPP Codes
                If tmpCurrentOPPs.Length > 0 Then
                    ' Each entry is upper-cased and trimmed, so "mpp " matches "MPP". Empty
                    ' entries from ",," stay in the list as "".
                    For Each tmpCurrentOPP In tmpCurrentOPPs.Split(","c)
                        tmpCurrentOPPList.Add(If(tmpCurrentOPP, "").ToString.ToUpper.Trim)
                    Next
                End If

                ' When enabling, an empty list stores just "MPP". A list without MPP gets ",MPP"
                ' appended to the original unnormalised string, e.g. "a,b" becomes "a,b,MPP". The
                ' Length check inside is always true there, because the list is only filled when
                ' the string is non-empty.
                If SplitPaymentActive = True Then
                    'If MPP code NOT in the list, add it
                    If tmpCurrentOPPList.Count <= 0 Then
                        PL_SpecialCodes.OPPCodes.SetOPPCodes(ID, OPPCodes.TableType.DOCUMENTS) = "MPP"                 'First OPP Code for this document
                    Else
                        If tmpCurrentOPPList.Contains("MPP") = False Then PL_SpecialCodes.OPPCodes.SetOPPCodes(ID, OPPCodes.TableType.DOCUMENTS) = If(tmpCurrentOPPs.Length > 0, tmpCurrentOPPs & ",MPP", "MPP")
                    End If
                Else
                    'If MPP code is in the list, remove it
                    If tmpCurrentOPPList.Count > 0 Then
                        ' When disabling, the string is rebuilt from the normalised list, so the
                        ' codes that remain come back upper-cased and trimmed. For example, " x,
                        ' mpp" becomes "X". A list holding only MPP writes "", which empties the
                        ' column but keeps the row.
                        If tmpCurrentOPPList.Contains("MPP") Then
                            Dim tmpNewOPPString As String = ""

                            For Each tmpOPP In tmpCurrentOPPList
                                If tmpOPP.ToUpper.Trim <> "MPP" Then
                                    If tmpNewOPPString.Length > 0 Then tmpNewOPPString &= ","
                                    tmpNewOPPString &= tmpOPP
                                End If
                            Next

                            PL_SpecialCodes.OPPCodes.SetOPPCodes(ID, OPPCodes.TableType.DOCUMENTS) = tmpNewOPPString
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Errors are logged and swallowed, so the caller cannot tell whether the stored
                ' string changed.
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>
        ''' Načtení kódů OPP pro doklad.
        ''' </summary>
        Public Shared ReadOnly Property GetOPPCodesList(ID As Int32, TargetTable As PL_SpecialCodes.OPPCodes.TableType) As Dictionary(Of String, OPPInfo)
            Get
                Try
                    Dim tmpCommand As String = ""
                    Select Case TargetTable
                        Case OPPCodes.TableType.DOCUMENTS : tmpCommand = "SELECT OPPCodes FROM DOKLADY_CustomInfo with (nolock) WHERE ID_Doklad=" & ID
                        Case OPPCodes.TableType.PARTNERS_SUPPLIER : tmpCommand = "SELECT OPPCodes_Supplier FROM SYSTEM_KONTAKTY_CustomInfo with (nolock) WHERE ID_Kontakt=" & ID
                        Case OPPCodes.TableType.PARTNERS_CUSTOMER : tmpCommand = "SELECT OPPCodes_Customer FROM SYSTEM_KONTAKTY_CustomInfo with (nolock) WHERE ID_Kontakt=" & ID
                    End Select

                    Dim tmpResult As New Dictionary(Of String, PL_SpecialCodes.OPPCodes.OPPInfo)

                    Using cmd = New SQLCommand(tmpCommand)
                        ' The same command object is reused: once the list is read, its text is
                        ' replaced with the detail query.
                        Dim tmpOPPList As String = cmd.ScalarString("")

                        If tmpOPPList.Length > 0 Then
                            Dim tmpSQLInItems As String = ""

                            'List all OPP Items
                            For Each tmpItem In tmpOPPList.Split(","c)
                                If tmpSQLInItems.Length > 0 Then tmpSQLInItems &= ","
                                tmpSQLInItems &= "'" & SQLClient.Utils.Strings.CorrectSQLString(tmpItem.Trim, 400) & "'"
                            Next

                            'Load details for all Items
                            cmd.CommandText = "SELECT * FROM CS_PL_OPPCodes with (nolock) WHERE OPPCode in (" & tmpSQLInItems & ") ORDER BY ID ASC"

                            While cmd.Read
                                Dim tmpInfo As New PL_SpecialCodes.OPPCodes.OPPInfo

                                tmpInfo.ID = cmd.Reader("ID", -1).ToString.ToInt32
                                tmpInfo.OPPCode = cmd.Reader("OPPCode", "").ToString.Trim
                                tmpInfo.Description = cmd.Reader("Description", "").ToString.Trim

                                ' Rows with ID ≤ 0 or an empty code are skipped. Keys are the
                                ' trimmed codes as stored in the table, compared case-sensitively
                                ' by the default dictionary comparer. Listed codes with no table
                                ' row are simply absent from the result.
                                If tmpInfo.ID > 0 And tmpInfo.OPPCode.Length > 0 And tmpResult.ContainsKey(tmpInfo.OPPCode) = False Then
                                    tmpResult.Add(tmpInfo.OPPCode, tmpInfo)
                                End If

                            End While
                        End If

                    End Using

                    ' The dictionary is empty when the row is missing or the stored list is empty.
                    Return tmpResult
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Throw
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Uložení kódů OPP pro doklad.
        ''' </summary>
        Public Shared WriteOnly Property SetOPPCodes(ID As Int32, TargetTable As PL_SpecialCodes.OPPCodes.TableType) As String
            Set(value As String)
                ' The value is passed through CorrectSQLString with a 400 limit, the same as the
                ' GTU column. Errors are logged and rethrown.
                Try
                    Using cmd = New SQLCommand
                        Select Case TargetTable
                            Case OPPCodes.TableType.DOCUMENTS
                                cmd.CommandText = "
 IF EXISTS(select ID from DOKLADY_CustomInfo with(nolock) where ID_Doklad = " & ID & ") 
     BEGIN 
         UPDATE DOKLADY_CustomInfo SET OPPCodes = '" & SQLClient.Utils.Strings.CorrectSQLString(value, 400) & "' WHERE ID_Doklad = " & ID & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO DOKLADY_CustomInfo(ID, ID_Doklad, OPPCodes) VALUES ((SELECT ISNULL(MAX(ID), 0) FROM DOKLADY_CustomInfo)+1, " & ID & ", '" & SQLClient.Utils.Strings.CorrectSQLString(value, 400) & "') 
     END "
                                cmd.ExecuteNonQuery(5)
                            ' Supplier and customer codes share one row per contact. Whichever is
                            ' written first inserts the row, leaving the other column at the
                            ' table's default, and later writes update that row.
                            Case OPPCodes.TableType.PARTNERS_SUPPLIER
                                cmd.CommandText = "
 IF EXISTS(select ID from SYSTEM_Kontakty_CustomInfo with(nolock) where ID_Kontakt = " & ID & ") 
     BEGIN 
         UPDATE SYSTEM_Kontakty_CustomInfo SET OPPCodes_Supplier = '" & SQLClient.Utils.Strings.CorrectSQLString(value, 400) & "' WHERE ID_Kontakt = " & ID & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO SYSTEM_Kontakty_CustomInfo(ID, ID_Kontakt, OPPCodes_Supplier) VALUES ((SELECT ISNULL(MAX(ID), 0) FROM SYSTEM_Kontakty_CustomInfo)+1, " & ID & ", '" & SQLClient.Utils.Strings.CorrectSQLString(value, 400) & "') 
     END "
                                cmd.ExecuteNonQuery(5)
                            Case OPPCodes.TableType.PARTNERS_CUSTOMER
                                cmd.CommandText = "
 IF EXISTS(select ID from SYSTEM_Kontakty_CustomInfo with(nolock) where ID_Kontakt = " & ID & ") 
     BEGIN 
         UPDATE SYSTEM_Kontakty_CustomInfo SET OPPCodes_Customer = '" & SQLClient.Utils.Strings.CorrectSQLString(value, 400) & "' WHERE ID_Kontakt = " & ID & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO SYSTEM_Kontakty_CustomInfo(ID, ID_Kontakt, OPPCodes_Customer) VALUES ((SELECT ISNULL(MAX(ID), 0) FROM SYSTEM_Kontakty_CustomInfo)+1, " & ID & ", '" & SQLClient.Utils.Strings.CorrectSQLString(value, 400) & "') 
     END "
                                cmd.ExecuteNonQuery(5)
                        End Select
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Throw
                End Try
            End Set
        End Property

    End Class

    ''' <summary>
    ''' PL mechanizm podzielonej płatności (MPP).
    ''' </summary>
    Public Class SplitPayment

        ''' <summary>Stav vybrané možnosti (CustomValue).</summary>
        Public Shared Property Active(ID As Int32) As Boolean
            Get
                ' The flag is read and written through Values.DBValue_Boolean on
                ' DOKLADY_CustomInfo, with False passed as the default argument.
                Return Values.DBValue_Boolean(ID, Database.TablesForValues.DOKLADY_CustomInfo, "SplitPaymentActive", False)
            End Get
            Set(ByVal value As Boolean)
                Values.DBValue_Boolean(ID, Database.TablesForValues.DOKLADY_CustomInfo, "SplitPaymentActive", False) = value
            End Set
        End Property

    End Class

End Namespace
