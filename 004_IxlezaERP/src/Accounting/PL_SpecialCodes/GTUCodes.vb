Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient
Imports System.Reflection

Namespace Accounting.PL_SpecialCodes
    ''' <summary>
    ''' GTU (Grupa Towarów Usługa)
    ''' </summary>
    Public Class GTUCodes

        ''' <summary>
        ''' GTU kody přiřazené k dokladu. Jsou oddělené čárkou (max. délka 400 znaků).
        ''' </summary>
        Public Shared ReadOnly Property GetGTUCodes(IDDoklad As Int32) As String
            Get
                ' Returns "" when the document has no row. When the query fails the error
                ' is logged and raised to the caller.
                Try
                    Using cmd = New SQLCommand("SELECT GTUCodes FROM DOKLADY_CustomInfo with (nolock) WHERE ID_Doklad=" & IDDoklad)
                        Return cmd.ScalarString("")
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Throw
                End Try
            End Get
        End Property
        ''' <summary>
        ''' GTU kody přiřazené k dokladu. Jsou oddělené čárkou (max. délka 400 znaků).
        ''' </summary>
        Public Shared WriteOnly Property SetGTUCodes(IDDoklad As Int32) As String
            Set(value As String)
                ' Updates the document's row if one exists. Otherwise it inserts a row whose ID is
                ' one above the current maximum, so the first row gets ID 1. Failures are logged
                ' and raised to the caller.
                Try
                    Using cmd = New SQLCommand
                        cmd.CommandText = "
 IF EXISTS(select ID from DOKLADY_CustomInfo with(nolock) where ID_Doklad = " & IDDoklad & ") 
     BEGIN 
         UPDATE DOKLADY_CustomInfo SET GTUCodes = '" & Utils.Strings.CorrectSQLString(value, 400) & "' WHERE ID_Doklad = " & IDDoklad & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO DOKLADY_CustomInfo(ID, ID_Doklad, GTUCodes) VALUES ((SELECT ISNULL(MAX(ID), 0) FROM DOKLADY_CustomInfo)+1, " & IDDoklad & ", '" & Utils.Strings.CorrectSQLString(value, 400) & "') 
     END "
                        cmd.ExecuteNonQuery(5)
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Throw
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Získání přiřazených GTU kodů na doklad, ale přímo z jeho položek, ne k dokladu.
        ''' </summary>
        Public Shared Function GetGTUCodesFromItems(IDDoklad As Integer) As String
            Dim tmpResList As New List(Of String)

            Try
                Using cmd As New SQLCommand
                    ' Only items whose product has ID_Level=2 count, and their GTU code is read
                    ' from that product's parent. Items with no code, or a code ID of 0 or below,
                    ' are dropped by the LEN filter.
                    cmd.CommandText = "	SELECT
										DISTINCT GTUDATA.GTUCode 
										FROM DOKLADY_Polozky with (nolock)
										LEFT JOIN (SELECT * FROM SKLAD_Produkty with (nolock) WHERE ID_Level=2) PRODUCT ON PRODUCT.ID=DOKLADY_Polozky.ID_Produkt
										LEFT JOIN SKLAD_Produkty_CustomInfo GTUProductInfo with (nolock)  ON GTUProductInfo.ID_SkladProdukty = PRODUCT.ID_Parent
										LEFT JOIN CS_PL_GTUCodes GTUDATA with (nolock)  ON GTUDATA.ID=GTUProductInfo.GTUCode AND GTUDATA.ID>0 
										WHERE DOKLADY_Polozky.ID_Doklad=" & IDDoklad & " AND LEN(GTUDATA.GTUCode)>0"

                    While cmd.Read
                        Dim tmpGTU As String = cmd.Reader("GTUCode", "").ToString.Trim
                        ' The values are trimmed after the SQL DISTINCT, so they are checked
                        ' again. Each code appears once, in reader order.
                        If tmpResList.Contains(tmpGTU) = False And tmpGTU.Length > 0 Then tmpResList.Add(tmpGTU)
                    End While
                End Using

                ' Joined with commas and no spaces, e.g. "A,B", which is the comma-separated form
                ' the stored codes use. No codes gives "".
                If tmpResList.Count > 0 Then
                    Return String.Join(",", tmpResList)
                Else
                    Return ""
                End If
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                Return ""
            End Try
        End Function

    End Class

End Namespace
