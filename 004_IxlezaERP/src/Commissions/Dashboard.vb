' Abstract base for commission dashboards: it holds the beneficiary, the history length, the two
' currencies and the per-month items in a sorted list.
Imports Ixleza.ERP.Culture.ExRates
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.Culture.ExRates


Namespace Commissions


	Public MustInherit Class Dashboard

		'-----------------------------------------------------------------------------------------------------------------

		Protected HistoryMonths As Integer = 24

		'-----------------------------------------------------------------------------------------------------------------

		Public Property IDBeneficiary As Integer = -1
		Public Property Items As New SortedList(Of String, DashboardItem)

		''' <summary>
		''' Must be set before any DashboardItem is built, because the DashboardItem constructor
		''' reads its ID.
		''' </summary>
		Public Property CurrencyForeign As CurrencyInfo = Nothing
		Public Property CurrencyBase As CurrencyInfo = Nothing


	End Class

End Namespace
