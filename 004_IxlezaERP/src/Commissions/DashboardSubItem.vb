' Holds one commission line within a month: customer, product, quantity, the commission amount and
' the document's exchange rate, plus a link back to its DashboardItem. All values are fixed at
' construction. Only AmountForeign is computed, from the parent item's rate.
Imports Ixleza.ERP.Config.Global
Imports Ixleza.ERP.Config.Global.VerticalApp
Imports Ixleza.ElvaLia.SQLClient

Namespace Commissions

	Public Class DashboardSubitem

		Private Property _Item As DashboardItem = Nothing
		Private Property _ID As Integer = -1
		Private Property _IDCustomer As Integer
		Private Property _CustomerName As String = ""
		Private Property _ProductName As String = ""
		Private Property _ProductCode As String = ""
		Private Property _Qty As Double = 1
		Private Property _Amount As Double = 0
		Private Property _DocumentExRate As Double = 1

		Public ReadOnly Property Item As DashboardItem
			Get
				Return _Item
			End Get
		End Property

		Public ReadOnly Property ID As Integer
			Get
				Return Me._ID
			End Get
		End Property

		Public ReadOnly Property IDCustomer As Integer
			Get
				Return Me._IDCustomer
			End Get
		End Property

		Public ReadOnly Property CustomerName As String
			Get
				Return Me._CustomerName
			End Get
		End Property

		Public ReadOnly Property ProductName As String
			Get
				Return Me._ProductName
			End Get
		End Property

		Public ReadOnly Property ProductCode As String
			Get
				Return Me._ProductCode
			End Get
		End Property

		Public ReadOnly Property Qty As Double
			Get
				Return Me._Qty
			End Get
		End Property

		Public ReadOnly Property Amount As Double
			Get
				Return Me._Amount
			End Get
		End Property

		Public ReadOnly Property AmountForeign As Double
			Get
				' Converts Amount with the month's commission rate: it multiplies when Divide is
				' set and divides otherwise. For example, Amount 100 at rate 25 gives 2500 or 4.
				' Item and Item.ExRate must not be Nothing.
				If Item.ExRate.Divide Then
					Return Amount * Item.ExRate.exRate
				Else
					Return Amount / Item.ExRate.exRate
				End If
			End Get
		End Property

		Public ReadOnly Property DocumentExRate As Double
			Get
				Return Me._DocumentExRate
			End Get
		End Property

		''' <summary>
		''' The parameter order puts ProductName before ProductCode. Callers must keep that order,
		''' since both are strings and a swap would compile.
		''' </summary>
		Public Sub New(
				Item As DashboardItem, ID As Integer, IDCustomer As Integer, CustomerName As String, ProductName As String, ProductCode As String, Qty As Double, Amount As Double, DocumentExRate As Double
			)
			Me._Item = Item
			Me._ID = ID
			Me._IDCustomer = IDCustomer
			Me._CustomerName = CustomerName
			Me._ProductCode = ProductCode
			Me._ProductName = ProductName
			Me._Qty = Qty
			Me._Amount = Amount
			Me._DocumentExRate = DocumentExRate
		End Sub

	End Class

End Namespace
