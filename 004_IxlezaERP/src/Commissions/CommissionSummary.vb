' Holds three amounts for one commission calculation and derives the commission as a percentage of
' the total and of the commission-dependent amount. Valid is True only when the amounts were
' supplied.
Namespace Commissions

	Public Class CommissionSummary


		Public ReadOnly Property Valid As Boolean = False

		Public ReadOnly Property AmountTotal As Double = 0
		Public ReadOnly Property AmountCommissionDependent As Double = 0
		Public ReadOnly Property CommissionAmount As Double = 0

		Public ReadOnly Property CommissionPertentageTotal As Double
			Get
				' With no positive base the percentage falls back to 100. For example, total 200
				' and commission 10 give (100 / 200) * 10 = 5.
				If AmountTotal > 0 Then
					Return (100 / AmountTotal) * CommissionAmount
				Else
					Return 100
				End If
			End Get
		End Property

		Public ReadOnly Property CommissionPertentageCommissionDependent As Double
			Get
				If AmountCommissionDependent > 0 Then
					Return (100 / AmountCommissionDependent) * CommissionAmount
				Else
					Return 100
				End If
			End Get
		End Property


		Public Sub New(ByVal AmountTotal As Double, ByVal AmountCommissionDependent As Double, ByVal CommissionAmount As Double)
			Me._AmountTotal = AmountTotal
			Me._AmountCommissionDependent = AmountCommissionDependent
			Me._CommissionAmount = CommissionAmount
			Me._Valid = True
		End Sub

		Public Sub New()
			Me._Valid = False
		End Sub

	End Class


End Namespace
