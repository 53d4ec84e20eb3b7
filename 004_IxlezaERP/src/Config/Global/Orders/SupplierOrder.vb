Imports System.ComponentModel

Namespace Config.Global.Orders

	''' <summary>
	''' Holds two supplier-order settings as enum properties, each kept as an integer under its own
	''' fixed numeric key through the inherited GetValueInteger and SetValueInteger calls.
	''' </summary>
	Public Class SupplierOrder : Inherits Configuration(Of SupplierOrder)

		<DisplayName("Auto close order items options")>
		<Category("System behavior")>
		Public Property AutoCloseOrderItemsLimitation As AutoCloseOrderOptions
			Get
				' The stored integer comes back as AutoCloseOrderOptions, with 0 when nothing is
				' stored.
				Return GetValueInteger(6009090054, 0)
			End Get
			Set(value As AutoCloseOrderOptions)
				' The enum is written as its underlying integer under the same key the getter
				' reads.
				SetValueInteger(6009090054, value)
			End Set
		End Property

		<DisplayName("Order management")>
		<Category("System behavior")>
		Public Property OrderClosing As OrderClosingTypes
			Get
				' The stored integer is converted to OrderClosingTypes. The default is 0.
				Return GetValueInteger(11559901, 0)
			End Get
			Set(value As OrderClosingTypes)
				SetValueInteger(11559901, value)
			End Set
		End Property

		Private iOrderClosing As OrderClosingTypes = OrderClosingTypes._Base

	End Class

End Namespace
