' Builds a commission dashboard for one user over a rolling window of months. The constructor sets
' the beneficiary, currencies and history length. LoadData then creates one empty DashboardItem
' per month and fills them from two queries: direct personal commissions and the user's share of
' team commissions. The other properties aggregate across all months, giving totals, averages over
' non-empty months, and groupings by product or customer. Loading errors are logged and swallowed,
' leaving whatever was added so far.
Imports Ixleza.ERP.Config.Global
Imports Ixleza.ERP.Config.Global.VerticalApp
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Commissions.Dashboards

	Public Class EmployeeDashboard
		Inherits Dashboard

		''' <summary>
		''' Only months whose sum is non-zero are averaged. For example, sums 300, 0 and 100 give
		''' 400 / 2 = 200. With no such month the result is 0.
		''' </summary>
		Public ReadOnly Property MonthlyAverageValue As Double
			Get
				Dim MonthCount As Integer = 0
				Dim Summary As Double = 0
				For Each itm As DashboardItem In Me.Items.Values
					If itm.SummaryValue <> 0 Then
						Summary += itm.SummaryValue
						MonthCount += 1
					End If
				Next
				If MonthCount > 0 Then
					Return Summary / MonthCount
				Else
					Return 0
				End If
			End Get
		End Property

		''' <summary>
		''' Same rule as MonthlyAverageValue, applied to the foreign sums.
		''' </summary>
		Public ReadOnly Property MonthlyAverageValueForeign As Double
			Get
				Dim MonthCount As Integer = 0
				Dim Summary As Double = 0
				For Each itm As DashboardItem In Me.Items.Values
					If itm.SummaryValueForeign <> 0 Then
						MonthCount += 1
						Summary += itm.SummaryValueForeign
					End If
				Next
				If MonthCount > 0 Then
					Return Summary / MonthCount
				Else
					Return 0
				End If
			End Get
		End Property

		Public ReadOnly Property SummaryValue As Double
			Get
				Dim Summary As Double = 0
				For Each itm As DashboardItem In Items.Values
					Summary += itm.SummaryValue
				Next
				Return Summary
			End Get
		End Property

		Public ReadOnly Property SummaryValueForeign As Double
			Get
				Dim Summary As Double = 0
				For Each itm As DashboardItem In Items.Values
					Summary += itm.SummaryValueForeign
				Next
				Return Summary
			End Get
		End Property

		''' <summary>
		''' Walks the months in key order, so each product's list runs from the oldest month to the
		''' newest.
		''' </summary>
		Public ReadOnly Property ItemsByProduct As SortedList(Of String, List(Of DashboardSubitem))
			Get
				Dim Itms As New SortedList(Of String, List(Of DashboardSubitem))
				For Each mnt As DashboardItem In Me.Items.Values
					For Each itm As DashboardSubitem In mnt.SubItems
						If Itms.ContainsKey(itm.ProductCode) Then
							Itms(itm.ProductCode).Add(itm)
						Else
							Itms.Add(itm.ProductCode, New List(Of DashboardSubitem))
							Itms(itm.ProductCode).Add(itm)
						End If
					Next
				Next
				Return Itms
			End Get
		End Property

		Public ReadOnly Property ItemsByCustomer As SortedList(Of String, List(Of DashboardSubitem))
			Get
				Dim Itms As New SortedList(Of String, List(Of DashboardSubitem))
				For Each mnt As DashboardItem In Me.Items.Values
					For Each itm As DashboardSubitem In mnt.SubItems
						If Itms.ContainsKey(itm.CustomerName) Then
							Itms(itm.CustomerName).Add(itm)
						Else
							Itms.Add(itm.CustomerName, New List(Of DashboardSubitem))
							Itms(itm.CustomerName).Add(itm)
						End If
					Next
				Next
				Return Itms
			End Get
		End Property

		''' <summary>
		''' Currencies and HistoryMonths are assigned before LoadData, which builds DashboardItems
		''' that read CurrencyForeign and loops over HistoryMonths.
		''' </summary>
		Public Sub New(ByVal IDUser As Integer, ByVal HistoryMonths As Integer)
			Me.IDBeneficiary = IDUser
			Me.CurrencyBase = Culture.Currency.Info
			Me.CurrencyForeign = Culture.Currency.Info
			Me.HistoryMonths = HistoryMonths
			LoadData()
		End Sub

		Private Sub LoadData()
			Try

				Using cmd As New SQLCommand

					Dim rdr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
					Dim SQL As String = ""

					' The queries move FromDate back to the first day of its month. For example,
					' now mid-March with 24 months gives the first of March two years earlier.
					Dim FromDate As Date = Date.Now.AddMonths(HistoryMonths * -1)


					' Creates items for the current month and the HistoryMonths - 1 months before
					' it. Keys are a four-digit year, an underscore and a two-digit month, so
					' string order equals calendar order. HistoryMonths 0 creates none.
					For i1 As Integer = 0 To HistoryMonths - 1
						Dim MyDate As Date = Date.Now.AddMonths(i1 * -1)
						Dim ItemCode As String = MyDate.Year.ToString("#0000") & "_" & MyDate.Month.ToString("#00")
						Dim Item As New DashboardItem(Me, MyDate.Year, MyDate.Month)
						Me.Items.Add(ItemCode, Item)
					Next

					' First query: commission lines paid directly to this user (InternalDirect) on
					' issued documents. When the item has a note, it is appended to the partner
					' name in brackets.
					SQL = ""

					' Personal Commissions
					SQL += vbNewLine & "SELECT	Commissions.ID, "
					SQL += vbNewLine & "       Doklady.ID as IDDocument, "
					SQL += vbNewLine & "       Doklady.ID_Kontakt as IDPartner, "
					SQL += vbNewLine & "       isnull(Doklady.Kurz2,1.0000)  as ExRate ,"
					SQL += vbNewLine & "		year(Doklady.Datum) as PeriodYear , "
					SQL += vbNewLine & "		month(Doklady.Datum) as PeriodMonth , "
					SQL += vbNewLine & "       CASE WHEN Len(isnull(Polozky.Poznamka,'')) > 0 THEN isnull(Partneri.Nazev,'') + ' (' + Polozky.Poznamka + ')' "
					SQL += vbNewLine & "		ELSE isnull(Partneri.Nazev,'') END as PartnerName , "
					SQL += vbNewLine & "		isnull(Produkty.Kod_Zbozi,'') as ProductCode, "
					SQL += vbNewLine & "		isnull(Produkty.Nazev_2,'') as ProductName, "
					SQL += vbNewLine & "		isnull(Polozky.Mnozstvi_Vydej,0.00) as Qty , "
					SQL += vbNewLine & "		Commissions.ValuePercentResolved , "
					SQL += vbNewLine & "		Commissions.ValueAmountResolvedForeign, "
					SQL += vbNewLine & "		Commissions.IDCurrency  "
					SQL += vbNewLine & "FROM	DOKLADY  "
					SQL += vbNewLine & "		JOIN "
					SQL += vbNewLine & "		DOKLADY_Polozky Polozky ON Doklady.ID = Polozky.ID_Doklad  "
					SQL += vbNewLine & "		JOIN "
					SQL += vbNewLine & "		dbo.fn_CommissionDocumentItem() Commissions ON Commissions.IDDocumentItem = Polozky.ID  "
					SQL += vbNewLine & "		LEFT JOIN "
					SQL += vbNewLine & "		SKLAD_Produkty Produkty on Produkty.ID = Polozky.ID_Produkt    "
					SQL += vbNewLine & "		LEFT JOIN "
					SQL += vbNewLine & "		v_KONTAKTY_Nazev Partneri on Partneri.id = doklady.ID_Kontakt   "
					SQL += vbNewLine & "WHERE	Doklady.Datum >= " & Utils.DateTime.ToSQLDate(New Date(FromDate.Year, FromDate.Month, 1), True) & "  and  "
					SQL += vbNewLine & "		Commissions.IDBeneficiaryType = " & BeneficiaryTypes.InternalDirect & " and  "
					SQL += vbNewLine & "		Commissions.IDBeneficiary = " & IDBeneficiary & " and   "
					SQL += vbNewLine & "		Doklady.ID_TypDokladu = " & Documents.DocumentPosition.Issued & "   "

					cmd.CommandText = SQL

					rdr = cmd.ExecuteReader
					Do While rdr.Read
						' Rebuilds the item key from the document date. The query reaches one
						' month further back than Items, so rows from FromDate's own month find no
						' key and are skipped.
						Dim ItemCode As String = rdr("PeriodYear").ToString.ToInt32().ToString("#0000") & "_" & rdr("PeriodMonth").ToString.ToInt32().ToString("#00")
						If Me.Items.ContainsKey(ItemCode) Then
							Dim Item As DashboardItem = Items(ItemCode)
							Dim ExRate As Double = CType(rdr("ExRate"), Double)
							Dim ValueForeign As Double = 0
							' Converts the resolved foreign commission with the document's own
							' rate, dividing or multiplying per the global RateDivide setting. For
							' example, 100 at rate 25 gives 4 or 2500. A null document rate reads
							' as 1.
							If Config.Configuration(Of Config.[Global].Currencies.ExchangeRate).O().RateDivide Then
								ValueForeign = rdr("ValueAmountResolvedForeign").ToString.ToDouble() / ExRate
							Else
								ValueForeign = rdr("ValueAmountResolvedForeign").ToString.ToDouble() * ExRate
							End If
							' The converted value is stored as the subitem's Amount. SummaryValue
							' is therefore in this converted currency, and AmountForeign converts
							' it again with the month's commission rate.
							Dim subItem As New DashboardSubitem(
								Item, CType(rdr("ID"), Integer), CType(rdr("IDPartner"), Integer),
								CType(rdr("PartnerName"), String), CType(rdr("ProductName"), String),
								CType(rdr("ProductCode"), String), CType(rdr("Qty"), Double), ValueForeign, CType(rdr("ExRate"), Double))
							Item.SubItems.Add(subItem)
						End If
					Loop
					' The reader is closed before the same command runs the next query.
					rdr.Close()

					' Second query: commissions of teams the user belongs to. The amount is scaled
					' by the member's percentage, and a missing percentage yields 0.
					SQL = ""

					' Team Commissions.
					SQL += vbNewLine & "SELECT	Commissions.ID, "
					SQL += vbNewLine & "       Doklady.ID as IDDocument, "
					SQL += vbNewLine & "       Doklady.ID_Kontakt as IDPartner, "
					SQL += vbNewLine & "       isnull(Doklady.Kurz2,1.0000)  as ExRate ,"
					SQL += vbNewLine & "		year(Doklady.Datum) as PeriodYear , "
					SQL += vbNewLine & "		month(Doklady.Datum) as PeriodMonth , "
					SQL += vbNewLine & "       CASE WHEN Len(isnull(Polozky.Poznamka,'')) > 0 THEN isnull(Partneri.Nazev,'') + ' (' + Polozky.Poznamka + ')' "
					SQL += vbNewLine & "		ELSE isnull(Partneri.Nazev,'') END as PartnerName , "
					SQL += vbNewLine & "		isnull(Produkty.Kod_Zbozi,'') as ProductCode, "
					SQL += vbNewLine & "		isnull(Produkty.Nazev_2,'') as ProductName, "
					SQL += vbNewLine & "		isnull(Polozky.Mnozstvi_Vydej,0.00) as Qty , "
					SQL += vbNewLine & "		Commissions.ValuePercentResolved , "
					SQL += vbNewLine & "		Commissions.ValueAmountResolvedForeign, "
					SQL += vbNewLine & "		isnull(Commissions.ValueAmountResolvedForeign / 100.00 * (SELECT MemberPercentage FROM dbo.fn_CommissionTeamMemberPercent(TeamMembers.ID)),0.00) as ValueAmountResolvedForeignMember, "
					SQL += vbNewLine & "		Commissions.IDCurrency  "
					SQL += vbNewLine & "FROM	DOKLADY  "
					SQL += vbNewLine & "		JOIN "
					SQL += vbNewLine & "		DOKLADY_Polozky Polozky ON Doklady.ID = Polozky.ID_Doklad  "
					SQL += vbNewLine & "		JOIN "
					SQL += vbNewLine & "		dbo.fn_CommissionDocumentItem() Commissions ON Commissions.IDDocumentItem = Polozky.ID  "
					SQL += vbNewLine & "		LEFT JOIN "
					SQL += vbNewLine & "		SKLAD_Produkty Produkty on Produkty.ID = Polozky.ID_Produkt    "
					SQL += vbNewLine & "		LEFT JOIN "
					SQL += vbNewLine & "		v_KONTAKTY_Nazev Partneri on Partneri.id = doklady.ID_Kontakt   "
					SQL += vbNewLine & "       JOIN  "
					SQL += vbNewLine & "       UZIVATELE_Commissions_Teams Teams ON Teams.ID=Commissions.IDBeneficiary  "
					SQL += vbNewLine & "		JOIN  "
					SQL += vbNewLine & "		UZIVATELE_Commissions_Teams_Members TeamMembers ON TeamMembers.IDTeam=Teams.ID "
					SQL += vbNewLine & "WHERE	Doklady.Datum >= " & Utils.DateTime.ToSQLDate(New Date(FromDate.Year, FromDate.Month, 1), True) & " and  "
					SQL += vbNewLine & "		Commissions.IDBeneficiaryType = " & BeneficiaryTypes.InternalTeam & " and  "
					' Filters on the team membership rather than Commissions.IDBeneficiary, since
					' here the beneficiary is the team.
					SQL += vbNewLine & "		TeamMembers.IDUser = " & IDBeneficiary & " and   "
					SQL += vbNewLine & "		Doklady.ID_TypDokladu = " & Documents.DocumentPosition.Issued & "   "

					cmd.CommandText = SQL

					rdr = cmd.ExecuteReader
					Do While rdr.Read
						Dim ItemCode As String = rdr("PeriodYear").ToString.ToInt32().ToString("#0000") & "_" & rdr("PeriodMonth").ToString.ToInt32().ToString("#00")
						If Me.Items.ContainsKey(ItemCode) Then
							Dim Item As DashboardItem = Items(ItemCode)
							Dim ExRate As Double = CType(rdr("ExRate"), Double)
							Dim ValueForeign As Double = 0
							If Config.Configuration(Of Config.[Global].Currencies.ExchangeRate).O().RateDivide Then
								' Converts the member's share, not the team's full amount, with
								' the same rate rule as the first loop.
								ValueForeign = rdr("ValueAmountResolvedForeignMember").ToString.ToDouble() / ExRate
							Else
								ValueForeign = rdr("ValueAmountResolvedForeignMember").ToString.ToDouble() * ExRate
							End If
							Dim subItem As New DashboardSubitem(Item, CType(rdr("ID"), Integer), CType(rdr("IDPartner"), Integer), CType(rdr("PartnerName"), String), CType(rdr("ProductName"), String), CType(rdr("ProductCode"), String), CType(rdr("Qty"), Double), ValueForeign, CType(rdr("ExRate"), Double))
							Item.SubItems.Add(subItem)
						End If
					Loop
					rdr.Close()

				End Using

			Catch ex As Exception
				' Errors are logged, not rethrown, so the constructor still returns a dashboard,
				' possibly with months only partly filled.
				Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
			End Try

		End Sub


	End Class

End Namespace
