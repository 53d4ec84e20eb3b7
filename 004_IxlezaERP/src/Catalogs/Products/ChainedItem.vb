Imports Ixleza.ElvaLia.Catalogs.Products

Namespace Catalogs.Products
''' <summary>
''' A product linked to another product, with its price, VAT rate, quantity and recipient country.
''' </summary>
Public Class ChainedItem

	Public Property IDProdukt As Integer = -1
	Public Property IDTyp As TypKarty = TypKarty.Sluzba
	Public Property Cena As Double = 0
	Public Property SazbaDPH As Double = 0
	Public Property Mnozstvi As Double = 1
	Public Property IDStat As Integer = -1
	Public Property ChainedToSupplier As Boolean = True

	''' <param name="ChainedToSupplier">
	''' ChainedToSupplier = true - produkt je oznacen pro dodavatele
	''' ChainedToSupplier = false - produkt je dodatecne pridan k produktu
	''' </param>
	Public Sub New(ByVal IDProdukt As Integer, ByVal IDTyp As TypKarty, ByVal Mnozstvi As Double, ByVal IDStat As Integer, ByVal ChainedToSupplier As Boolean)
		Me.IDProdukt = IDProdukt
		Me.IDTyp = IDTyp
		Me.Mnozstvi = Mnozstvi
		' A quantity of 0 becomes 1, matching what ChainedItemsAdd stores.
		If Me.Mnozstvi = 0 Then Me.Mnozstvi = 1
		Me.IDStat = IDStat
		Me.ChainedToSupplier = ChainedToSupplier
	End Sub

End Class
End Namespace
