' Represents one calendar month of a dashboard. It keeps that month's commission lines (subitems)
' and the commission exchange rate for the month's first day. Sums and groupings are recomputed
' from SubItems on every read, so nothing is cached and changes to the list show at once.
Imports Ixleza.ElvaLia

Namespace Commissions

	Public Class DashboardItem

		Private Property _Dashboard As Dashboard = Nothing
		Private Property _Month As Integer = 0
		Private Property _Year As Integer = 0
		Private Property _SubItems As New List(Of DashboardSubitem)
		Private Property _ExRate As Culture.ExRates.ExchangeRate = Nothing

		Public ReadOnly Property Dashboard As Dashboard
			Get
				Return Me._Dashboard
			End Get
		End Property

		Public ReadOnly Property Month As Integer
			Get
				Return Me._Month
			End Get
		End Property

		Public ReadOnly Property Year As Integer
			Get
				Return Me._Year
			End Get
		End Property

		Public ReadOnly Property SubItems As List(Of DashboardSubitem)
			Get
				Return Me._SubItems
			End Get
		End Property

		Public ReadOnly Property ExRate As Culture.ExRates.ExchangeRate
			Get
				Return Me._ExRate
			End Get
		End Property

		Public Sub New(Dashboard As Dashboard, Year As Integer, Month As Integer)
			Me._Dashboard = Dashboard
			' Runs after _Dashboard is set because it reads through Me.Dashboard.
			' Dashboard.CurrencyForeign must already be assigned or this line throws. Subitems use
			' this rate for AmountForeign.
			Me._ExRate = Culture.ExRates.ExchangeRate.GetExRate(NSCore.Culture.ExRates.ExRatePurposes.Commissions, Me.Dashboard.CurrencyForeign.ID, New Date(Year, Month, 1), Dashboard.IDBeneficiary)
			Me._Year = Year
			Me._Month = Month
		End Sub

		Public ReadOnly Property SummaryValueForeign As Double
			Get
				Dim Summary As Double = 0
				For Each itm As DashboardSubitem In SubItems
					Summary += itm.AmountForeign
				Next
				Return Summary
			End Get
		End Property

		Public ReadOnly Property SummaryValue As Double
			Get
				Dim Summary As Double = 0
				For Each itm As DashboardSubitem In SubItems
					Summary += itm.Amount
				Next
				Return Summary
			End Get
		End Property

		''' <summary>
		''' Each product code gets one list holding its subitems in SubItems order. The SortedList
		''' orders the keys by string comparison.
		''' </summary>
		Public ReadOnly Property ItemsByProduct As SortedList(Of String, List(Of DashboardSubitem))
			Get
				Dim Itms As New SortedList(Of String, List(Of DashboardSubitem))
				For Each itm As DashboardSubitem In SubItems
					If Itms.ContainsKey(itm.ProductCode) Then
						Itms(itm.ProductCode).Add(itm)
					Else
						Itms.Add(itm.ProductCode, New List(Of DashboardSubitem))
						Itms(itm.ProductCode).Add(itm)
					End If
				Next
				Return Itms
			End Get
		End Property

		Public ReadOnly Property ItemsByCustomer As SortedList(Of String, List(Of DashboardSubitem))
			Get
				Dim Itms As New SortedList(Of String, List(Of DashboardSubitem))
				For Each itm As DashboardSubitem In SubItems
					If Itms.ContainsKey(itm.CustomerName) Then
						Itms(itm.CustomerName).Add(itm)
					Else
						Itms.Add(itm.CustomerName, New List(Of DashboardSubitem))
						Itms(itm.CustomerName).Add(itm)
					End If
				Next
				Return Itms
			End Get
		End Property

		''' <summary>
		''' Counts distinct customer names, not IDs, so two customers with the same name count once.
		''' </summary>
		Public ReadOnly Property CustomerCount As Integer
			Get
				Dim Itms As New List(Of String)
				For Each itm As DashboardSubitem In SubItems
					If Not Itms.Contains(itm.CustomerName) Then
						Itms.Add(itm.CustomerName)
					End If
				Next
				Return Itms.Count
			End Get
		End Property

		''' <summary>
		''' Each subitem counts as one licence whatever its Qty.
		''' </summary>
		Public ReadOnly Property LicenceCount As Integer
			Get
				Return SubItems.Count
			End Get
		End Property

	End Class

End Namespace
