' Reads and writes product catalog data in SKLAD_Produkty and its link and lookup tables through
' shared members. Each member opens its own SQL command, so no state is kept between calls.
' CatalogItemBase resolves a product's linked ("chained") items from rows on the product itself
' and on its parent, keeps the product's own rows first, and fills in price and VAT by item type.
' CatalogItemProduct tells group rows (level 1) from supplier products (level 2) and can find or
' create the level-2 product for a group and supplier pair. CatalogItemService and
' CatalogStructure supply a service's base unit and group names, each falling back to configured
' or translated defaults.
Imports Ixleza.ERP.Extensions
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Catalogs.Products
Imports Ixleza.ERP.Partners
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Config
Imports Ixleza.ElvaLia.Catalogs.Products
Imports Ixleza.ERP.Sales
Imports Ixleza.ERP.SupplyChain

Namespace Catalogs.Products
Public MustInherit Class CatalogItemBase


	''' <summary>
	''' The getter returns the stored Kod_Zbozi with surrounding whitespace trimmed. The setter
	''' passes the new code through CorrectSQLString with a limit argument of 40 before it is
	''' embedded in the UPDATE.
	''' </summary>
	Shared Property Code(ByVal ID As Integer) As String
		Get
			Using CMD As New SQLClient.SQLCommand("SELECT Kod_Zbozi FROM SKLAD_Produkty with (nolock) where ID=" & ID)
				Return CMD.ScalarString.Trim
			End Using
		End Get
		Set(ByVal value As String)
			Using CMD As New SQLClient.SQLCommand("UPDATE SKLAD_Produkty SET Kod_Zbozi='" & SQLClient.Utils.Strings.CorrectSQLString(value, 40) & "' where ID=" & ID)
				CMD.ExecuteNonQuery()
			End Using
		End Set
	End Property

	''' <summary>
	''' Returns True only when the row's ID_Level is 2 or more, which marks a product nested under a
	''' group. A level of 1 returns False. Any exception is logged and also returns False, so
	''' callers cannot tell an error from a top-level row.
	''' </summary>
	Public Shared Function IsSubProduct(ByVal ID As Integer) As Boolean
		Try
			Using CMD As New SQLClient.SQLCommand
				CMD.CommandText = "SELECT ID_Level from SKLAD_Produkty with (nolock) where ID=" & ID
				If 2 > CMD.ScalarInt32(0) Then Return False
				Return True
			End Using
		Catch EX As Exception
			Errors.Logger.LogEx(EX, Reflection.MethodBase.GetCurrentMethod)
			Return False
		End Try
	End Function

	''' <summary>
	''' Counts link rows owned by the product or by its parent (the parent branch applies only when
	''' ID_Parent &gt; 0), so a sub-product inherits its group's links. With PouzeZbozi the ID_Typ=1
	''' filter is appended after the IN list, so it applies to the outer WHERE.
	''' </summary>
	Public Shared ReadOnly Property HasChainedItems(ByVal ID As Integer, ByVal PouzeZbozi As Boolean) As Boolean
		Get
			Using CMD As New SQLClient.SQLCommand
				Try
					CMD.CommandText = "
	SELECT		count(*) 
	FROM		SKLAD_Produkty_VazaneProdukty	with (nolock) 
	WHERE		ID_Produkt IN (	SELECT " & ID & " 
								UNION ALL 
								SELECT ID_Parent FROM SKLAD_Produkty with (nolock) WHERE ID = " & ID & " AND ID_Parent > 0 )
				" & If(PouzeZbozi, " AND ID_Typ=1 ", "")
					Return CMD.ScalarInt32(0) > 0
				Catch ex As Exception
					Throw ex
				End Try
			End Using
		End Get
	End Property
	''' <summary>
	''' Checks one exact pair of product and linked product. Unlike HasChainedItems, it does not
	''' look at the parent's links.
	''' </summary>
	Public Shared ReadOnly Property HasChainedItem(ByVal IDProdukt As Integer, ByVal IDProduktVazany As Integer) As Boolean
		Get
			Using CMD As New SQLClient.SQLCommand
				CMD.CommandText = "
	SELECT	count(*) 
	FROM	SKLAD_Produkty_VazaneProdukty	with (nolock) 
	WHERE	ID_Produkt=" & IDProdukt & " AND ID_Produkt_Vazany=" & IDProduktVazany
				If 0 < CMD.ScalarInt32(0) Then Return True Else Return False
			End Using
		End Get
	End Property


	''' <summary>
	''' Returns the linked items keyed by linked product ID, taken from the product's own rows and
	''' its parent's rows. Unless IgnoreCountrySpec is set, only rows with no country (null or -1)
	''' or with the partner's country pass. With IDPartner &lt;= 0, only country-free rows remain.
	''' ChainedToSupplier is 1 for rows owned by the product itself, and the ORDER BY reads those
	''' rows first.
	''' </summary>
	Public Shared ReadOnly Property ChainedItems(ByVal IDProdukt As Integer, ByVal PouzeZbozi As Boolean, ByVal IDPartner As Integer, ByVal IgnoreCountrySpec As Boolean) As SortedList(Of Integer, ChainedItem)
		Get
			Using CMD As New SQLClient.SQLCommand
				Try
					Dim out As New SortedList(Of Integer, ChainedItem)
					CMD.CommandText = "
	SELECT		ID_Produkt_Vazany, 
				ID_Typ, 
				CASE WHEN ID_Produkt = " & IDProdukt & " THEN 1 ELSE 0 END ChainedToSupplier, 
				isnull(Cena,0.0) as Cena,   
				Mnozstvi, 
				ID_StatPrijemce 
	FROM		SKLAD_Produkty_VazaneProdukty with (nolock)  
	WHERE		ID_Produkt IN (	SELECT " & IDProdukt & " 
								UNION ALL 
								SELECT ID_Parent FROM SKLAD_Produkty with (nolock) WHERE ID = " & IDProdukt & " AND ID_Parent > 0 )
				" & If(Not IgnoreCountrySpec, " AND isnull(ID_StatPrijemce,-1) in (" & CInt(If(IDPartner > 0, Partners.Partner.IDCountry(IDPartner), -1)) & ", -1) ", "") & "   
				" & If(PouzeZbozi, " AND ID_Typ = " & TypKarty.Zbozi & " ", "") & " 
	ORDER BY	CASE WHEN ID_Produkt = " & IDProdukt & " THEN 0 ELSE 1 END "
					While CMD.Read
						Dim ChainedItem As ChainedItem = Nothing
						' Because own rows come first, a duplicate link to the same item from the
						' parent is skipped. Example: product 10 and its parent 5 both link item
						' 77. The row from 10 is read first, and the row from 5 is then ignored.
						If Not out.ContainsKey(CMD.Reader("ID_Produkt_Vazany").ToString.ToInt32(-1)) Then
							Select Case CMD.Reader("ID_Typ").ToString.ToInt32
								' For a service, a stored price above 0 is kept and VAT is taken
								' from the catalog for this partner. A price of 0 instead takes
								' both the selling price and the VAT rate from CenaNew for the
								' partner.
								Case ChainedItemType.Service
									ChainedItem = New ChainedItem(CMD.Reader("ID_Produkt_Vazany").ToString.ToInt32(-1), TypKarty.Sluzba, CMD.Reader("Mnozstvi").ToString.ToDouble, CMD.Reader("ID_StatPrijemce").ToString.ToInt32(-1), CMD.Reader("ChainedToSupplier").ToString.ToBoolean)
									ChainedItem.Cena = CMD.Reader("Cena").ToString.ToDouble
									If ChainedItem.Cena > 0.0 Then
										ChainedItem.SazbaDPH = CatalogItem.VAT(CMD.Reader("ID_Produkt_Vazany").ToString.ToInt32(-1), IDPartner).Sazba
									Else
										'Cena je 0,0 - pouziji cenu se slevami z evidence cen
										Dim tmpCena As Prices.Product.TemporaryCatalogItemPrice = Prices.Product.Price.CenaNew(IDPartner, -1, CMD.Reader("ID_Produkt_Vazany").ToString.ToInt32(-1), False, -1)
										ChainedItem.Cena = tmpCena.CenaProdejni
										ChainedItem.SazbaDPH = CDbl(tmpCena.DPHSazba)
									End If
								' For goods, the stored price is kept even when it is 0, and VAT
								' always comes from the catalog.
								Case ChainedItemType.Goods
									ChainedItem = New ChainedItem(CMD.Reader("ID_Produkt_Vazany").ToString.ToInt32(-1), TypKarty.Zbozi, CMD.Reader("Mnozstvi").ToString.ToDouble, CMD.Reader("ID_StatPrijemce").ToString.ToInt32(-1), CMD.Reader("ChainedToSupplier").ToString.ToBoolean)
									ChainedItem.Cena = CMD.Reader("Cena").ToString.ToDouble
									ChainedItem.SazbaDPH = CatalogItem.VAT(CMD.Reader("ID_Produkt_Vazany").ToString.ToInt32(-1), IDPartner).Sazba
							End Select
							' If ID_Typ matches neither case, ChainedItem stays Nothing. The
							' resulting exception is logged below and the caller receives an empty
							' list.
							out.Add(ChainedItem.IDProdukt, ChainedItem)
						End If
					End While
					Return out
				Catch EX As Exception
					' Any failure discards the rows read so far and returns a new empty list
					' instead of a partial one.
					Errors.Logger.LogEx(EX, Reflection.MethodBase.GetCurrentMethod)
					Return New SortedList(Of Integer, ChainedItem)
				End Try
			End Using
		End Get
	End Property

	''' <summary>
	''' Removes only rows owned directly by this product. Links inherited from the parent stay and
	''' will still appear in ChainedItems.
	''' </summary>
	Public Shared Sub ChainedItemsClear(ByVal IDProdukt As Integer)
		Using CMD As New SQLClient.SQLCommand
			CMD.CommandText = "DELETE SKLAD_Produkty_VazaneProdukty WHERE ID_Produkt=" & IDProdukt & " "
			CMD.ExecuteNonQuery()
		End Using

	End Sub
	''' <summary>
	''' Deletes a single link row by its own row ID, not by product ID.
	''' </summary>
	Public Shared Sub ChainedItemsDelete(ByVal ID As Integer)
		Using CMD As New SQLClient.SQLCommand
			CMD.CommandText = "DELETE SKLAD_Produkty_VazaneProdukty WHERE ID=" & ID & " "
			CMD.ExecuteNonQuery()
		End Using
	End Sub
	''' <summary>
	''' Creates a link in two steps: AddRow inserts a blank row and returns its ID, then the UPDATE
	''' fills that row. Returns the new row ID, or -1 after logging on failure.
	''' </summary>
	Public Shared Function ChainedItemsAdd(ByVal IDProdukt As Integer, ByVal IDVazanyProdukt As Integer, ByVal Typ As ChainedItemType, ByVal Cena As Double, ByVal Mnozstvi As Double, ByVal IDStatPrijemce As Integer) As Integer
		Try
			Dim NewID As Integer = Database.Table.AddRow("SKLAD_Produkty_VazaneProdukty")
			' A country of 0 is stored as -1, so the row counts as country-free and matches the
			' "isnull(ID_StatPrijemce,-1) in (..., -1)" filter in ChainedItems for every partner.
			If IDStatPrijemce = 0 Then
				IDStatPrijemce = -1
			End If
			' A quantity of 0 is stored as 1, the same default the ChainedItem constructor
			' applies.
			If Mnozstvi = 0 Then Mnozstvi = 1
			Using CMD As New SQLClient.SQLCommand
				CMD.CommandText = "
	UPDATE	SKLAD_Produkty_VazaneProdukty 
	SET		ID_Produkt=" & IDProdukt & ", 
			ID_Produkt_Vazany=" & IDVazanyProdukt & ", 
			Cena=" & SQLClient.Utils.Numeric.ToSQLFormat(Cena) & ", 
			Mnozstvi=" & SQLClient.Utils.Numeric.ToSQLFormat(Mnozstvi) & ", 
			ID_StatPrijemce=" & IDStatPrijemce & ", 
			ID_Typ=" & Typ & " 
	WHERE	ID=" & NewID & " "
				CMD.ExecuteNonQuery()
			End Using
			Return NewID
		Catch EX As Exception
			Errors.Logger.LogEx(EX, Reflection.MethodBase.GetCurrentMethod)
			Return -1
		End Try
	End Function

End Class
Public Class CatalogItemProduct
	Inherits CatalogItemBase


	''' <summary>
	''' Returns the group ID for a product. A row whose level is 1 or null returns its own ID; any
	''' other level returns ID_Parent. Example: sub-product 42 under group 5 gives 5. Errors are
	''' logged and return -1.
	''' </summary>
	Public Shared ReadOnly Property IDCatalogItem(ByVal IDProdukt As Integer) As Integer
		Get
			Try
				Using CMD As New SQLClient.SQLCommand("SELECT CASE WHEN isnull(ID_Level,1)=1 THEN ID ELSE ID_Parent END as IDSkupiny FROM SKLAD_Produkty with (nolock) WHERE ID=" & IDProdukt)
					Return CMD.ExecuteScalar(3).ToString.ToInt32
				End Using
			Catch EX As Exception
				Errors.Logger.LogEx(EX, Reflection.MethodBase.GetCurrentMethod)
				Return -1
			End Try
		End Get
	End Property

	''' <summary>
	''' The getter logs errors and returns 0. The setter sends the price as a Decimal parameter and
	''' swallows any error after logging it, so a failed write is invisible to the caller.
	''' </summary>
	Public Shared Property NakupniCena(ByVal IDProdukt As Integer) As Double
		Get
			Try
				Using cmd As New SQLClient.SQLCommand
					cmd.CommandText = "SELECT Cena_Nakupni FROM SKLAD_Produkty with (nolock) WHERE ID=" & IDProdukt
					Return cmd.ScalarDouble
				End Using
			Catch EX As Exception
				Errors.Logger.LogEx(EX, Reflection.MethodBase.GetCurrentMethod)
				Return CDbl(0)
			End Try
		End Get
		Set(value As Double)
			Try
				Using cmd As New SQLClient.SQLCommand
					cmd.CommandText = "UPDATE SKLAD_Produkty SET Cena_Nakupni=" & cmd.AddParameter("@CenaNakupni", SqlDbType.Decimal, value) & " WHERE ID=" & IDProdukt
					cmd.ExecuteNonQuery()
				End Using
			Catch EX As Exception
				Errors.Logger.LogEx(EX, Reflection.MethodBase.GetCurrentMethod)
			End Try

		End Set
	End Property

	''' <summary>
	''' A stored supplier of 0 is turned into -1, so "no supplier" and "no value" both reach callers
	''' as -1.
	''' </summary>
	Public Shared ReadOnly Property IDDodavatel(ByVal IDProdukt As Integer) As Integer
		Get
			Using CMD As New SQLClient.SQLCommand
				CMD.CommandText = "SELECT ID_Dodavatel FROM SKLAD_Produkty with (nolock) WHERE ID=" & IDProdukt
				Dim DodavatelID As Integer = CMD.ScalarInt32(-1)
				If DodavatelID = 0 Then DodavatelID = -1
				Return DodavatelID
			End Using
		End Get
	End Property

	''' <summary>
	''' Finds the level-2 product for group IDSkupina and supplier IDDodavatel, returning -1 for a
	''' group below 1 or for no match. With Create, a missing product is inserted first. Errors are
	''' rethrown to the caller, not logged.
	''' </summary>
	Public Shared Function GetID(ByVal IDSkupina As Integer, ByVal IDDodavatel As Integer, ByVal Create As Boolean) As Integer
		If IDSkupina < 1 Then Return -1
		Using CMD As New SQLClient.SQLCommand
			Try
				If Create = True Then
					Dim _CreateProductCharCount As Integer = Config.Configuration(Of Config.Global.Products.General).O().CreateProductCharCount()
					Dim _CreateProductPrefix As String = Config.Configuration(Of Config.Global.Products.General).O().CreateProductPrefix()

					CMD.CommandTimeout = 5
					' One batch takes MAX(ID)+1 as the new ID and inserts only when no matching
					' level-2 row exists. It then sets the parent, goods type, supplier and
					' creating user. The code is the configured prefix (apostrophes doubled) plus
					' the ID zero-padded to CreateProductCharCount. Example: count 6 and ID 123
					' give the prefix followed by "000123". The final SELECT returns either the
					' existing ID or the new one.
					CMD.CommandText = "DECLARE @ID int ; SET @ID = isnull((SELECT Max(ID) FROM SKLAD_Produkty),0)  + 1 IF NOT EXISTS (SELECT isnull(ID,-1) from SKLAD_Produkty WHERE ID_Level=2 AND ID_Parent=" & IDSkupina & " AND ID_Dodavatel=" & IDDodavatel & ") BEGIN 		INSERT INTO SKLAD_Produkty (ID) SELECT @ID 		UPDATE		SKLAD_Produkty  		SET			ID_Level=2 ,  					ID_Parent=" & IDSkupina & ", 					ID_Typ=" & TypKarty.Zbozi & ", 					ID_Dodavatel=" & IDDodavatel & ", 					ID_Vytvoril=" & Session.Info.User.ID & ", 					Kod_Zbozi='" & Replace(_CreateProductPrefix, "'", "''") & "' + right(replicate('" & "".PadLeft(_CreateProductCharCount, "0"c) & "', " & _CreateProductCharCount & ") + convert(nvarchar(12), ID), " & _CreateProductCharCount & ") WHERE				ID=@ID  END		SELECT		isnull(ID,-1) from SKLAD_Produkty WHERE ID_Level=2 AND ID_Parent=" & IDSkupina & " AND ID_Dodavatel=" & IDDodavatel

					Dim NewProductID As Integer = CMD.ExecuteScalar(50).ToString.ToInt32(-1)
					If NewProductID > 0 Then
						Return NewProductID
					Else
						Return -1
					End If
				Else
					' Without Create this is a lookup only, and no row is ever added.
					CMD.CommandTimeout = 5
					CMD.CommandText = "SELECT		isnull(ID,-1) FROM		SKLAD_Produkty with (nolock) WHERE      ID_Level=2 AND            ID_Parent=" & IDSkupina & " AND            ID_Dodavatel=" & IDDodavatel
					Dim NewProductID As Integer = CMD.ExecuteScalar(50).ToString.ToInt32(-1)
					If NewProductID > 0 Then
						Return NewProductID
					Else
						Return -1
					End If
				End If
			Catch ex As Exception
				Throw (ex)
			End Try
		End Using
	End Function


	''' <summary>
	''' Priplatky textove ke karte
	''' </summary>
	Public Shared ReadOnly Property PriplatkyTextove(ByVal IDProdukt As Integer) As List(Of PriplatekTextovy)
		Get
			' The product row holds three fixed surcharge slots. Each slot whose flag is nonzero
			' is added in order 1, 2, 3, with its amount and trimmed description. Null columns
			' become 0 or empty text, and a missing row gives an empty list.
			Dim result As New List(Of PriplatekTextovy)
			Using CMD = New SQLClient.SQLCommand
				CMD.CommandText = "
	SELECT		isnull(Priplatky.Priplatek1,0)				Priplatek1, 
				isnull(Priplatky.Priplatek1Castka,0.00)		Priplatek1Castka , 
				isnull(Priplatky.Priplatek1Popis,'')		Priplatek1Popis, 
				isnull(Priplatky.Priplatek2,0)				Priplatek2, 
				isnull(Priplatky.Priplatek2Castka,0.00)		Priplatek2Castka , 
				isnull(Priplatky.Priplatek2Popis,'')		Priplatek2Popis, 
				isnull(Priplatky.Priplatek3,0)				Priplatek3, 
				isnull(Priplatky.Priplatek3Castka,0.00)		Priplatek3Castka , 
				isnull(Priplatky.Priplatek3Popis,'')		Priplatek3Popis 
	FROM		SKLAD_Produkty		Priplatky		with (nolock) 
	WHERE		ID = " & IDProdukt
				If CMD.Read Then
					If CBool(CMD.Reader("Priplatek1").ToString) Then result.Add(New PriplatekTextovy(IDProdukt, CDbl(CMD.Reader("Priplatek1Castka").ToString), CMD.Reader("Priplatek1Popis").ToString.Trim))
					If CBool(CMD.Reader("Priplatek2").ToString) Then result.Add(New PriplatekTextovy(IDProdukt, CDbl(CMD.Reader("Priplatek2Castka").ToString), CMD.Reader("Priplatek2Popis").ToString.Trim))
					If CBool(CMD.Reader("Priplatek3").ToString) Then result.Add(New PriplatekTextovy(IDProdukt, CDbl(CMD.Reader("Priplatek3Castka").ToString), CMD.Reader("Priplatek3Popis").ToString.Trim))

				End If

			End Using
			Return result
		End Get
	End Property

End Class

Public Class CatalogItemService
	Inherits CatalogItemBase

	''' <summary>
	''' A stored base unit below 1, including the -1 returned when nothing is found, is replaced by
	''' the configured KartaSluzbyMerneJednotky.
	''' </summary>
	Public Shared ReadOnly Property MernaJednotka_Zakladni(ByVal IDSluzba As Integer) As Integer
		Get
			Using CMD As New SQLClient.SQLCommand
				CMD.CommandText = "SELECT ID_MJ_Zakladni FROM SKLAD_Produkty with (nolock) where ID=" & IDSluzba
				Dim IDMJ As Integer = CMD.ScalarInt32(-1)
				If IDMJ < 1 Then IDMJ = Config.Configuration(Of Config.Global.Products.General).O().KartaSluzbyMerneJednotky()
				Return IDMJ
			End Using
		End Get
	End Property

End Class

Public Class CatalogStructure
	''' <summary>
	''' An empty or missing name is replaced by the translated placeholder, so the getter never
	''' returns an empty string. The setter writes the cleaned value to the same row.
	''' </summary>
	Public Shared Property NameOfGroup(ByVal ID As Integer) As String
		Get
			Dim result As String = ""
			Using CMD As New SQLClient.SQLCommand("SELECT Nazev FROM SKLAD_CIS_Produktoveskupiny with (nolock) WHERE ID=" & ID)
				result = CMD.ScalarString.Trim
			End Using
			If result.Length = 0 Then result = Culture.Translation.Translator.TranslateObject("(nezařazeno)")
			Return result
		End Get
		Set(value As String)
			Using CMD As New SQLClient.SQLCommand("UPDATE SKLAD_CIS_Produktoveskupiny  SET Nazev='" & SQLClient.Utils.Strings.CorrectSQLString(value) & "' WHERE ID=" & ID)
				CMD.ExecuteNonQuery()
			End Using
		End Set
	End Property

	''' <summary>
	''' Behaves like NameOfGroup but reads and writes SKLAD_CIS_Sortimenty.
	''' </summary>
	Public Shared Property NameOfSortiment(ByVal ID As Integer) As String
		Get
			Dim result As String = ""
			Using CMD As New SQLClient.SQLCommand("SELECT Nazev FROM SKLAD_CIS_Sortimenty with (nolock) WHERE ID=" & ID)
				result = CMD.ScalarString.Trim
			End Using
			If result.Length = 0 Then result = Culture.Translation.Translator.TranslateObject("(nezařazeno)")
			Return result
		End Get
		Set(value As String)
			Using CMD As New SQLClient.SQLCommand("UPDATE SKLAD_CIS_Sortimenty  SET Nazev='" & SQLClient.Utils.Strings.CorrectSQLString(value) & "' WHERE ID=" & ID)
				CMD.ExecuteNonQuery()
			End Using
		End Set
	End Property

	''' <summary>
	''' Uses the same table as NameOfGroup, SKLAD_CIS_Produktoveskupiny. For a given ID, both
	''' properties therefore read and rename the same row.
	''' </summary>
	Public Shared Property NameOfSubgroup(ByVal ID As Integer) As String
		Get
			Dim result As String = ""
			Using CMD As New SQLClient.SQLCommand("SELECT Nazev FROM SKLAD_CIS_Produktoveskupiny with (nolock) WHERE ID=" & ID)
				result = CMD.ScalarString.Trim
			End Using
			If result.Length = 0 Then result = Culture.Translation.Translator.TranslateObject("(nezařazeno)")
			Return result
		End Get
		Set(value As String)
			Using CMD As New SQLClient.SQLCommand("UPDATE SKLAD_CIS_Produktoveskupiny  SET Nazev='" & SQLClient.Utils.Strings.CorrectSQLString(value) & "' WHERE ID=" & ID)
				CMD.ExecuteNonQuery()
			End Using
		End Set
	End Property
End Class
End Namespace
