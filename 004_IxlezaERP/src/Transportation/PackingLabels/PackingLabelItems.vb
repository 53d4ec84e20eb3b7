' Builds, but does not run, a SELECT that lists packing label items with their label number and
' warehouse, order number, catalog product, weights, and creating and updating users. Callers pass
' label, order and catalog item IDs. When filtering is requested, these become an AND-joined WHERE
' clause, and the SQL text is returned.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Errors
#Region "Imports"

Imports System.Reflection
#End Region

Namespace Transportation.PackingLabels

    Public Class PackingLabelItems

#Region "SQL Strings"

        ''' <summary>
        ''' Vrací SQL řetězec pro načtení PackingLabel Items
        ''' </summary>
        ''' <param name="PackingLabelID">ID štítku</param>
        ''' <param name="WithConditions">Budou zapracovány podmínky filtrace (true) nebo ne (false)</param>
        ''' <returns>SQL řetězec</returns>
        Public Shared Function GetPackingLabelItemsSQLString(PackingLabelID As Integer, OrderID As Integer, CatalogItemID As Integer, WithConditions As Boolean) As String

            Try
                ' Each positive ID appends one clause, prefixed with AND only when a clause
                ' already exists. For label 5, order 0 and item 9, the result is the label = 5
                ' clause AND the item = 9 clause.
                Dim Condition As String = ""

                ' With False, every ID is ignored and the query returns all items.
                If WithConditions = True Then

                    ' Zero or negative IDs mean no filter, so an ID of 0 can never be searched
                    ' for.
                    If PackingLabelID > 0 Then
                        Condition = Condition & If(Condition.Length > 0, " AND ", "") & " DOPRAVA_NakladoveListy_Items.PackingLabelID = " & PackingLabelID & " "
                    End If

                    If OrderID > 0 Then
                        Condition = Condition & If(Condition.Length > 0, " AND ", "") & " DOPRAVA_NakladoveListy_Items.OrderID = " & OrderID & " "
                    End If

                    If CatalogItemID > 0 Then
                        Condition = Condition & If(Condition.Length > 0, " AND ", "") & " DOPRAVA_NakladoveListy_Items.CatalogItemID = " & CatalogItemID & " "
                    End If

                End If

                ' LEFT JOINs keep items whose label, order, product or users are missing. isnull
                ' then supplies -1 for IDs, empty text for strings and 0 for numbers, while dates,
                ' terminal serials and ManifestID stay NULL. WeightTotal multiplies piece weight
                ' by quantity, e.g. 2.5 × 4 = 10, and is 0 if either is missing. No ORDER BY is
                ' applied, so row order is not defined.
                Return "" &
                "
	SELECT		DOPRAVA_NakladoveListy_Items.ID															ID, " &
                "
				isnull(DOPRAVA_NakladoveListy_Items.PackingLabelID, -1)									PackingLabelID, " &
                "
				isnull(DOPRAVA_NakladoveListy.Ciselna_Rada, '')											PackingLabelNumber, " &
                "
				isnull(DOPRAVA_NakladoveListy.WarehouseID, -1)											WarehouseID, " &
                "
				isnull(DOPRAVA_NakladoveListy_Items.OrderID, -1)										OrderID, " &
                "
				isnull(OBJEDNAVKY.Cislo_Objednavky, '')													OrderNumber, " &
                "
				isnull(DOPRAVA_NakladoveListy_Items.CatalogItemID, -1)									CatalogItemID, " &
                "
				isnull(SKLAD_Produkty.Kod_Zbozi, '')													CatalogItemCode, " &
                "
				isnull(SKLAD_Produkty.TecDoc_BrandName, '')												CatalogItemBrandName, " &
                "
				isnull(DOPRAVA_NakladoveListy_Items.Quantity, 0)										Quantity, " &
                "
				isnull(SKLAD_Produkty.DINFO_Vaha, 0)													WeightPerPiece, " &
                "
				isnull(SKLAD_Produkty.DINFO_Vaha, 0) * isnull(DOPRAVA_NakladoveListy_Items.Quantity, 0)	WeightTotal, " &
                "
				isnull(DOPRAVA_NakladoveListy_Items.CreatedUserID, -1)									CreatedUserID, " &
                "
				isnull(CreatedUser.Uzivatel, '')														CreatedUserName, " &
                "
				DOPRAVA_NakladoveListy_Items.CreatedDate												CreatedDate, " &
                "
				DOPRAVA_NakladoveListy_Items.CreatedTerminalSN											CreatedTerminalSN, " &
                "
				isnull(DOPRAVA_NakladoveListy_Items.UpdatedUserID, -1)									UpdatedUserID, " &
                "
				isnull(UpdatedUser.Uzivatel, '')														UpdatedUserName, " &
                "
				DOPRAVA_NakladoveListy_Items.UpdatedDate												UpdatedDate, " &
                "
				DOPRAVA_NakladoveListy_Items.UpdatedTerminalSN											UpdatedTerminalSN, " &
                "
				DOPRAVA_NakladoveListy_Items.ManifestID													ManifestID " &
                "
	FROM		DOPRAVA_NakladoveListy_Items		with (nolock) " &
                "
	LEFT JOIN	DOPRAVA_NakladoveListy				with (nolock)	ON	DOPRAVA_NakladoveListy.ID = DOPRAVA_NakladoveListy_Items.PackingLabelID " &
                "
	LEFT JOIN	OBJEDNAVKY							with (nolock)	ON	OBJEDNAVKY.ID = DOPRAVA_NakladoveListy_Items.OrderID " &
                "
	LEFT JOIN	SKLAD_Produkty						with (nolock)	ON	SKLAD_Produkty.ID = DOPRAVA_NakladoveListy_Items.CatalogItemID " &
                "
	LEFT JOIN	std_Uzivatele	CreatedUser			with (nolock)	ON	CreatedUser.ID = DOPRAVA_NakladoveListy_Items.CreatedUserID " &
                "
	LEFT JOIN	std_Uzivatele	UpdatedUser			with (nolock)	ON	UpdatedUser.ID = DOPRAVA_NakladoveListy_Items.UpdatedUserID  " &
                If(Condition.Length > 0, "
	WHERE		" & Condition, "")

            Catch ex As Exception

                ' Failures while building the string are logged, and callers receive an empty
                ' string in place of SQL.
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                Return ""

            Finally
            End Try

        End Function

#End Region

    End Class

End Namespace
