' Fills template markers for one order. FillConstantsBySubjectIDs first turns the order's header
' row into single constants, then turns each order line into a SubjectOrderItem kept in
' OrderItems. CompleteTextConstructElements later reads OrderItems. It expands the text between a
' begin and end delimiter once per line, first for the plain-text pair and then for the HTML
' table-row pair, so the lines must be loaded before text is completed. Database and formatting
' errors are logged and swallowed rather than thrown.
Imports Ixleza.ERP.Documents.Orders
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Accounting
Imports Ixleza.ERP.Errors
Imports System.Reflection

Namespace Notifier.Designer

Public Class SubjectOrder
  Inherits SubjectBase

  ''' <summary>
  ''' Order lines keyed by OrderItemID; the SortedList keeps them in ascending ID order, which is
  ''' the order CompleteTextConstructElements repeats them in.
  ''' </summary>
  Public Property OrderItems As SortedList(Of Integer, SubjectOrderItem)

  ''' <summary>
  ''' Leaves OrderItems empty and loads nothing.
  ''' </summary>
  Public Sub New()
    MyBase.New(SubjectTypes.Order, GetType(MarkerIDsForOrder))
    OrderItems = New SortedList(Of Integer, SubjectOrderItem)
  End Sub

  Public Sub New(OrderID As Integer)
    MyBase.New(SubjectTypes.Order, GetType(MarkerIDsForOrder))
    ' OrderItems has to exist before ReInit, because any filling reached from it clears and adds
    ' to this list.
    OrderItems = New SortedList(Of Integer, SubjectOrderItem)
    ' The second ID, -1, is never read by this class's FillConstantsBySubjectIDs.
    ReInit(OrderID, -1, Nothing)
  End Sub

  Public Overrides Sub LoadConstructElements()
    ' Registers two delimiter pairs for repeated order-line blocks: the text pair uses direct
    ' insertion with empty surrounding strings, while the HTML pair uses ToClipboard with
    ' "<tr><td>" and "</td></tr>"; CompleteTextConstructElements looks each pair up by these IDs.
    AddConstructElement(New MarkerConstructElement(ConstructElementIDs.RepeatOrderItemsTextBeginning, MarkerInsertTypes.Directly, "", ""))
    AddConstructElement(New MarkerConstructElement(ConstructElementIDs.RepeatOrderItemsTextEnd, MarkerInsertTypes.Directly, "", ""))
    AddConstructElement(New MarkerConstructElement(ConstructElementIDs.RepeatOrderItemsHTMLTableRowBeginning, MarkerInsertTypes.ToClipboard, "<tr><td>", "</td></tr>"))
    AddConstructElement(New MarkerConstructElement(ConstructElementIDs.RepeatOrderItemsHTMLTableRowEnd, MarkerInsertTypes.ToClipboard, "<tr><td>", "</td></tr>"))
  End Sub

  Public Overrides Sub FillConstantsBySubjectIDs(SubjectID As Integer, SubSubjectID As Integer)
    ' Zero or negative IDs leave every constant unset; header and lines each have their own error
    ' handling, so a failure in one does not stop the other.
    If SubjectID > 0 Then
      FillOrderHeader(SubjectID)
      FillOrderItems(SubjectID)
    End If
  End Sub

  Private Sub FillOrderHeader(OrderID As Integer)
    Try
      Using cmd As New SQLClient.SQLCommand
        ' Returns at most the one order row with this ID; the currency column is a select-list
        ' fragment built by Currencies.SQLField for ID_MenaCizi under the alias OrderCurrency,
        ' called on a Nothing value of that type.
        cmd.CommandText = "
	SELECT		OBJEDNAVKY.ID							OrderID, 
				OBJEDNAVKY.Cislo_Objednavky				OrderNumber, 
				OBJEDNAVKY.Datum						OrderDate, 
				OBJEDNAVKY.Poznamka						OrderNote, 
				OBJEDNAVKY.Adresa_ODB_Nazev				OrderODBName, 
				OBJEDNAVKY.Adresa_ODB_Ulice				OrderODBStreet, 
				OBJEDNAVKY.Adresa_ODB_Mesto				OrderODBCity, 
				OBJEDNAVKY.Adresa_ODB_PSC				OrderODBZipCode, 
				OBJEDNAVKY.Adresa_ODB_Stat				OrderODBCountry, 
				OBJEDNAVKY.Adresa_ODB_ICO				OrderODBIC, 
				OBJEDNAVKY.Adresa_ODB_DIC				OrderODBDIC, 
				OBJEDNAVKY.Adresa_ODB_ICDPH				OrderODBICDPH, 
				OBJEDNAVKY.Adresa_PRJ_Nazev				OrderPRJName, 
				OBJEDNAVKY.Adresa_PRJ_Ulice				OrderPRJStreet, 
				OBJEDNAVKY.Adresa_PRJ_Mesto				OrderPRJCity, 
				OBJEDNAVKY.Adresa_PRJ_PSC				OrderPRJZipCode, 
				OBJEDNAVKY.Adresa_PRJ_Stat				OrderPRJCountry, 
				OBJEDNAVKY.PRJ_Telefon					OrderPRJPhoneNumber, 
				OBJEDNAVKY.PRJ_Email					OrderPRJEmail, 
				" & CType(Nothing, Currencies).SQLField("OBJEDNAVKY.ID_MenaCizi", "OrderCurrency") & "
	FROM		OBJEDNAVKY		with (nolock) 
	WHERE		OBJEDNAVKY.ID = " & OrderID & " 
	 "
        ' With no matching order no header constants are set; text fields are trimmed, and absent
        ' values fall back to empty strings or -1.
        If cmd.Read Then
          'Hlavička
          SetConstantText(MarkerIDs.OrderID, cmd.Reader("OrderID", -1).ToString.ToInt32)
          SetConstantText(MarkerIDs.OrderNumber, cmd.Reader("OrderNumber", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderDate, cmd.ReadDateTime("OrderDate", Nothing).ToString(DateTime.ShortDate))
          SetConstantText(MarkerIDs.OrderNote, cmd.Reader("OrderNote", "").ToString.Trim)
          'Odběratel
          SetConstantText(MarkerIDs.OrderODBName, cmd.Reader("OrderODBName", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderODBStreet, cmd.Reader("OrderODBStreet", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderODBCity, cmd.Reader("OrderODBCity", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderODBZipCode, cmd.Reader("OrderODBZipCode", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderODBCountry, cmd.Reader("OrderODBCountry", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderODBIC, cmd.Reader("OrderODBIC", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderODBDIC, cmd.Reader("OrderODBDIC", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderODBICDPH, cmd.Reader("OrderODBICDPH", "").ToString.Trim)
          'Projekt
          SetConstantText(MarkerIDs.OrderPRJName, cmd.Reader("OrderPRJName", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderPRJStreet, cmd.Reader("OrderPRJStreet", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderPRJCity, cmd.Reader("OrderPRJCity", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderPRJZipCode, cmd.Reader("OrderPRJZipCode", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderPRJCountry, cmd.Reader("OrderPRJCountry", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderPRJPhoneNumber, cmd.Reader("OrderPRJPhoneNumber", "").ToString.Trim)
          SetConstantText(MarkerIDs.OrderPRJEmail, cmd.Reader("OrderPRJEmail", "").ToString.Trim)
          'Hodnoty
          SetConstantText(MarkerIDs.OrderTotalPrice, Customer.Order.TotalAmountForeign(OrderID).ToString("# ### ##0.00"))
          SetConstantText(MarkerIDs.OrderCurrency, cmd.Reader("OrderCurrency", "").ToString.Trim)
        End If
      End Using
    Catch ex As Exception
      ' Constants set before an error stay in place.
      Logger.LogEx(ex, MethodBase.GetCurrentMethod)
    End Try
  End Sub

  Public Sub FillOrderItems(OrderID As Integer)
    Try
      Using cmd As New SQLClient.SQLCommand
        ' Clearing first lets a reload run without Add failing on line IDs already present.
        OrderItems.Clear()
        ' One row per order line, sorted by line ID. When ID_TypPolozky is 0, 1 or NULL, code,
        ' brand and name come from the parent product (Product.ID_Parent) and its SKLAD_CIS_Nazvy
        ' name; otherwise they come from the product itself, with an empty brand. The VAT rate
        ' uses the parent's ID_SazbaDPH before the product's. Prices come from the
        ' PRICES_ItemPriceDetails row with IDType 1 when present; otherwise they are derived from
        ' Cena_MJ_PoSleve_Cizi or Cena_Celkem_PoSleve_Cizi. For 100 at rate 21, VAT is 100*21/100
        ' = 21 and the price with VAT is 100*121/100 = 121.
        cmd.CommandText = "
	select		OBJEDNAVKY_Polozky.ID																																	OrderItemID, 
				CASE WHEN Isnull(OBJEDNAVKY_Polozky.ID_TypPolozky,1) in (0,1) THEN ProductGroup.Kod_Zbozi ELSE Product.Kod_Zbozi END	ProductGroupCode, 
				CASE WHEN Isnull(OBJEDNAVKY_Polozky.ID_TypPolozky,1) in (0,1) THEN ProductGroup.TecDoc_BrandName ELSE '' END			ProductGroupBrandName, 
				CASE WHEN Isnull(OBJEDNAVKY_Polozky.ID_TypPolozky,1) in (0,1) THEN SKLAD_CIS_Nazvy.Nazev ELSE Product.Nazev_2 END		ProductGroupName, 
				OBJEDNAVKY_Polozky.Mnozstvi																																QuantityOrdered, 
				OBJEDNAVKY_Polozky.Mnozstvi_Zruseno																														QuantityCanceled, 
				OBJEDNAVKY_Polozky_Release.QuantityPreparing																											QuantityPreparing, 
				OBJEDNAVKY_Polozky_Release.QuantityPrepared																											QuantityPrepared, 
				OBJEDNAVKY_Polozky.Mnozstvi_Dodano																														QuantityIssued, 
				isnull(Prices.UnitPriceCustomerForeign, OBJEDNAVKY_Polozky.Cena_MJ_PoSleve_Cizi)																		UnitPriceWithoutVAT, 
				isnull(Prices.VATUnitPriceCustomerForeign, OBJEDNAVKY_Polozky.Cena_MJ_PoSleve_Cizi * VATRateVirtualTable.Value / 100)									UnitPriceVAT, 
				isnull(Prices.UnitPriceCustomerIncVATForeign, OBJEDNAVKY_Polozky.Cena_MJ_PoSleve_Cizi * (100 + VATRateVirtualTable.Value) / 100)							UnitPriceWithVAT, 
				isnull(Prices.TotalPriceCustomerForeign, OBJEDNAVKY_Polozky.Cena_Celkem_PoSleve_Cizi)																	ItemPriceWithoutVAT, 
				isnull(Prices.VATTotalPriceCustomerForeign, OBJEDNAVKY_Polozky.Cena_Celkem_PoSleve_Cizi * VATRateVirtualTable.Value / 100)								ItemPriceVAT, 
				isnull(Prices.TotalPriceCustomerIncVATForeign, OBJEDNAVKY_Polozky.Cena_Celkem_PoSleve_Cizi * (100 + VATRateVirtualTable.Value) / 100)					ItemPriceWithVAT, 
				isnull(Prices.DiscountPercent, OBJEDNAVKY_Polozky.Sleva_Procenta)																						DiscountPercent, 
				isnull(Prices.VATRate, VATRateVirtualTable.Value)																										VATRate 
	from		OBJEDNAVKY_Polozky					with (nolock) 
	left join	SKLAD_Produkty		Product			with (nolock)	ON	Product.ID = OBJEDNAVKY_Polozky.ID_Produkt 
	left join	SKLAD_Produkty		ProductGroup	with (nolock)	ON	ProductGroup.ID = Product.ID_Parent 
	left join	SKLAD_CIS_Nazvy						with (nolock)	ON	SKLAD_CIS_Nazvy.ID = ProductGroup.ID_Nazev 
	left join	(	select		IDPOLOZKA															OrderItem, 
								Sum(CASE WHEN DATERELEASED IS NULL THEN Mnozstvi ELSE 0 END)		QuantityPreparing, 
								Sum(CASE WHEN DATERELEASED IS NULL THEN 0 ELSE MNOZSTVI END)		QuantityPrepared 
					from		OBJEDNAVKY_Polozky_Release		with (nolock) 
					group by	IDPOLOZKA 
				) OBJEDNAVKY_Polozky_Release						ON	OBJEDNAVKY_Polozky_Release.OrderItem = OBJEDNAVKY_Polozky.ID 
	left join	PRICES_ItemPriceDetails		Prices	with (nolock)	ON	Prices.IDItem = OBJEDNAVKY_Polozky.ID 
																		AND	Prices.IDType = 1 
	left join	(" & Accounting.SQLVat.VATRateVirtualTable(Nothing) & ") VATRateVirtualTable  ON isnull(ProductGroup.ID_SazbaDPH, Product.ID_SazbaDPH) = VATRateVirtualTable.ID 
	where		OBJEDNAVKY_Polozky.ID_Objednavka = " & OrderID & " 
	order by	OBJEDNAVKY_Polozky.ID "
        ' Release quantities sum the line's OBJEDNAVKY_Polozky_Release rows: undated rows count as
        ' preparing and dated ones as prepared, so an undated 2 and a dated 3 give 2 and 3. A line
        ' with no release rows gets NULL in both, read with 0 as the fallback.
        While cmd.Read
          ' Integers and decimals become strings through implicit conversion: quantities use
          ' default decimal formatting, while money amounts and percentages use the fixed pattern.
          Dim MarkerIDsWithValues As New SortedList(Of MarkerIDs, String)
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemID, cmd.ReadInt32("OrderItemID", -1))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemCode, cmd.Reader("ProductGroupCode", "").ToString.Trim)
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemBrandName, cmd.Reader("ProductGroupBrandName", "").ToString.Trim)
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemName, cmd.Reader("ProductGroupName", "").ToString.Trim)
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemQuantityOrdered, cmd.ReadDecimal("QuantityOrdered", CDec(0)))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemQuantityCanceled, cmd.ReadDecimal("QuantityCanceled", CDec(0)))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemQuantityPreparing, cmd.ReadDecimal("QuantityPreparing", CDec(0)))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemQuantityPrepared, cmd.ReadDecimal("QuantityPrepared", CDec(0)))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemQuantityIssued, cmd.ReadDecimal("QuantityIssued", CDec(0)))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemUnitPriceWithoutVAT, cmd.ReadDecimal("UnitPriceWithoutVAT", CDec(0)).ToString("# ### ##0.00"))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemUnitPriceVAT, cmd.ReadDecimal("UnitPriceVAT", CDec(0)).ToString("# ### ##0.00"))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemUnitPriceWithVAT, cmd.ReadDecimal("UnitPriceWithVAT", CDec(0)).ToString("# ### ##0.00"))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemItemPriceWithoutVAT, cmd.ReadDecimal("ItemPriceWithoutVAT", CDec(0)).ToString("# ### ##0.00"))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemItemPriceVAT, cmd.ReadDecimal("ItemPriceVAT", CDec(0)).ToString("# ### ##0.00"))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemItemPriceWithVAT, cmd.ReadDecimal("ItemPriceWithVAT", CDec(0)).ToString("# ### ##0.00"))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemDiscountPercent, cmd.ReadDecimal("DiscountPercent", CDec(0)).ToString("# ### ##0.00"))
          MarkerIDsWithValues.Add(MarkerIDs.OrderItemVATRate, cmd.ReadDecimal("VATRate", CDec(0)).ToString("# ### ##0.00"))
          ' Each line gets its own SubjectOrderItem whose constants are set straight from the map
          ' rather than loaded by ID.
          Dim SubjectOrderItem As New SubjectOrderItem()
          SubjectOrderItem.FillConstantsByConstants(MarkerIDsWithValues)
          ' A row repeating a line ID makes Add throw; the error is logged below, and only lines
          ' read before it are kept.
          OrderItems.Add(cmd.Reader("OrderItemID", -1).ToString.ToInt32, SubjectOrderItem)
        End While
      End Using
    Catch ex As Exception
      Logger.LogEx(ex, MethodBase.GetCurrentMethod)
    End Try
  End Sub

  ''' <summary>
  ''' Expands each delimiter pair by cutting out the block between its begin and end strings and
  ''' inserting one completed copy of that block per order line at the same spot.
  ''' </summary>
  Public Overrides Function CompleteTextConstructElements(Text As String) As String
    Try
      Dim NewText As String = Text
      If ConstructElements.ContainsKey(ConstructElementIDs.RepeatOrderItemsTextBeginning) AndAlso _
         ConstructElements.ContainsKey(ConstructElementIDs.RepeatOrderItemsTextEnd) Then
        Dim TextBeginning As String = ConstructElements(ConstructElementIDs.RepeatOrderItemsTextBeginning).Key
        Dim TextEnd As String = ConstructElements(ConstructElementIDs.RepeatOrderItemsTextEnd).Key
        Dim TexttoRepeat As String = ""
        Dim StartIndex As Integer = NewText.IndexOf(TextBeginning)
        Dim EndIndex As Integer = NewText.IndexOf(TextEnd)
        ' Only the first occurrence of each delimiter is used; if either is missing or the end
        ' comes first, the text stays as is. With begin "[B]" and end "[E]" in "A[B]x[E]Z",
        ' StartIndex is 1, the block is "x", and removal leaves "AZ".
        If StartIndex >= 0 And EndIndex >= 0 And StartIndex < EndIndex Then
          TexttoRepeat = NewText.Substring(StartIndex + TextBeginning.Length, EndIndex - (StartIndex + TextBeginning.Length))
          NewText = NewText.Remove(StartIndex, TextBeginning.Length + TexttoRepeat.Length + TextEnd.Length)
          Dim NewTextToRepeat As String
          For Each Item As SubjectOrderItem In OrderItems.Values
            NewTextToRepeat = Item.CompleteText(TexttoRepeat)
            NewText = NewText.Insert(StartIndex, NewTextToRepeat)
            ' Advancing StartIndex past each insertion keeps lines in ascending ID order: two
            ' lines giving "x1" and "x2" turn "AZ" into "Ax1x2Z", and with no lines the block
            ' simply disappears.
            StartIndex += NewTextToRepeat.Length
          Next
        End If
      End If
      ' The HTML pass works on the result of the text pass, under the same rules.
      If ConstructElements.ContainsKey(ConstructElementIDs.RepeatOrderItemsHTMLTableRowBeginning) AndAlso _
         ConstructElements.ContainsKey(ConstructElementIDs.RepeatOrderItemsHTMLTableRowEnd) Then
        Dim TextBeginning As String = ConstructElements(ConstructElementIDs.RepeatOrderItemsHTMLTableRowBeginning).Key
        Dim TextEnd As String = ConstructElements(ConstructElementIDs.RepeatOrderItemsHTMLTableRowEnd).Key
        Dim TexttoRepeat As String = ""
        Dim StartIndex As Integer = NewText.IndexOf(TextBeginning)
        Dim EndIndex As Integer = NewText.IndexOf(TextEnd)
        If StartIndex >= 0 And EndIndex >= 0 And StartIndex < EndIndex Then
          TexttoRepeat = NewText.Substring(StartIndex + TextBeginning.Length, EndIndex - (StartIndex + TextBeginning.Length))
          NewText = NewText.Remove(StartIndex, TextBeginning.Length + TexttoRepeat.Length + TextEnd.Length)
          Dim NewTextToRepeat As String
          For Each Item As SubjectOrderItem In OrderItems.Values
            NewTextToRepeat = Item.CompleteText(TexttoRepeat)
            NewText = NewText.Insert(StartIndex, NewTextToRepeat)
            StartIndex += NewTextToRepeat.Length
          Next
        End If
      End If
      Return NewText
    Catch ex As Exception
      Logger.LogEx(ex, MethodBase.GetCurrentMethod)
      ' On any error the untouched input is returned, dropping any partial expansion.
      Return Text
    End Try
  End Function

End Class

End Namespace
