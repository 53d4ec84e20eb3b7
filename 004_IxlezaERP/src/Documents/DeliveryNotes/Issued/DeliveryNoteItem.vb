' Builds and reprices outgoing item rows of issued delivery notes in the DOKLADY_Polozky table,
' for catalogue products, services and free-text lines, and reads single columns of such rows by
' ID. Each creator reads the note's currency, foreign currency and rate, picks the rate direction
' from the RateDivide setting, derives unit, total, VAT and discount amounts in both the note
' currency and the foreign currency, and writes them with one UPDATE into a row it either finds
' again through its parent item or adds empty first. When a creator added the row and the UPDATE
' then fails, the row is deleted through RemoveEmptyRow. After writing its row, CreateItem adds
' chained items, closes promotion items and books bonus points, in that order. UpdateCastka_Vydej
' later rewrites the price fields of an existing row from new unit prices. All methods are shared
' and keep no state of their own; everything passes through the database and the configuration
' objects.
Imports System.Reflection
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.SQLClient.Utils
Imports Ixleza.ElvaLia.Prices.CoreOld
Imports Ixleza.ERP.Accounting
Imports Ixleza.ERP.Marketing
Imports Ixleza.ERP.Catalogs
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Documents.Invoices

Namespace Documents.DeliveryNotes.Issued
    ''' <summary>
    ''' Every member shown is shared and addresses DOKLADY_Polozky rows by their ID; CreateItem
    ''' stores the owning note in ID_Prijemka and sets ID_Doklad to -1.
    ''' </summary>
    Public Class DeliveryNoteItem
        Inherits DeliveryNoteItemBase

        ''' <summary>
        ''' Reads ID_Doklad of item row ID, passing -1 as the fallback value; rows written by
        ''' CreateItem hold -1 there and keep the related invoice in ID_Doklad_2 instead.
        ''' </summary>
        Public Shared ReadOnly Property IDDoklad(ID As Integer) As Integer
            Get
                Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Polozky, "ID_Doklad", -1, True)
            End Get
        End Property

        ''' <summary>
        ''' Reads ID_Prodejce of item row ID with -1 as fallback; CreateItem uses it to copy the
        ''' seller from an origin item onto a negative line that has no seller of its own.
        ''' </summary>
        Public Shared ReadOnly Property IDProdejce(ID As Integer) As Integer
            Get
                Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Polozky, "ID_Prodejce", -1, True)
            End Get
        End Property

        ''' <summary>
        ''' Reads ID_DPH, the VAT rate ID each creator writes, with -1 as fallback; unlike the two
        ''' properties above it passes False as the last argument.
        ''' </summary>
        Public Shared ReadOnly Property IDDPH(ID As Integer) As Integer
            Get
                Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Polozky, "ID_DPH", -1, False)
            End Get
        End Property
#Region "Creator New"
        ''' <summary>
        ''' Rewrites the price, VAT and discount columns of an existing item row from a new
        ''' discounted unit price CenaMJ and a list unit price CenaMJ_Pult, keeping the row's stored
        ''' quantity and VAT rate. The rate comes from the row's note, and foreign amounts follow
        ''' the RateDivide direction. Errors are logged and swallowed, so the caller receives no
        ''' signal of failure.
        ''' </summary>
        Public Shared Sub UpdateCastka_Vydej(ID As Integer, CenaMJ As Double, CenaMJ_Pult As Double, SlevaProcenta As Double)
            Using SQL As New SQLClient.SQLCommand
                Try
                    Dim baseVatRate As Double = 0 ' Zaklad DPH 
                    Dim quantityReceive As Double = 0
                    Dim QuantityIsNevative As Boolean = False

                    Dim hasPurchasedByBonusPoints As Boolean = False


                    ' If the row is not found, Read is not true and both values stay 0, so every
                    ' total written below becomes 0 while the unit prices are still stored.
                    SQL.CommandText = "SELECT DPHSazba  , Mnozstvi_Vydej FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID
                    If SQL.Read = True Then
                        baseVatRate = SQL.Reader("DPHSazba").ToString.ToDouble
                        quantityReceive = SQL.Reader("Mnozstvi_Vydej").ToString.ToDouble
                        ' A negative stored quantity marks a return line; this is remembered here
                        ' because quantityReceive is made positive further down.
                        If quantityReceive < 0 Then QuantityIsNevative = True
                    End If

                    ' ''Ktery je zaklad vychozi?
                    Dim rate As Double = DeliveryNote.Kurz(IDSkladovyDoklad(ID))
                    ' A missing or zero rate is treated as 1, so the foreign amounts equal the
                    ' domestic ones and no division by zero can occur.
                    If rate = 0 Then rate = 1
                    ' ''jako v přijaté faktuře podle nastavení
                    Dim useMultiple As Boolean = Config.Configuration(Of Config.Global.Currencies.Currency).O.RateDivide

                    Dim purchasedPriceUnitForeign As Double = CenaMJ / rate
                    Dim priceBeforeDiscountUnitForeignPult As Double = CenaMJ_Pult / rate

                    ' For a return line the quantity becomes positive and both prices negative, so
                    ' every total is negative. Example: stored quantity -2, CenaMJ_Pult 100 and
                    ' CenaMJ 90 give Cena_Celkem -200, Cena_Celkem_PoSleve -180 and Sleva_Castka
                    ' -20.
                    If QuantityIsNevative Then
                        quantityReceive = Math.Abs(quantityReceive)
                        CenaMJ = Math.Abs(CenaMJ) * -1
                        CenaMJ_Pult = Math.Abs(CenaMJ_Pult) * -1
                    End If
                    Dim SqlString As String = ""
                    SqlString += "UPDATE     DOKLADY_Polozky SET "

                    ' With RateDivide False the foreign amount is the domestic amount divided by
                    ' the rate; with True it is multiplied. Example: CenaMJ_Pult 250 at rate 25
                    ' gives Cena_MJ_Cizi 10 when False, while with True the same 10 needs a stored
                    ' rate of 0.04.
                    If useMultiple = False Then
                        SqlString &= "Cena_MJ = " & CenaMJ_Pult.ToSQLFormat & ", "
                        SqlString &= "Cena_MJ_Cizi = " & (CenaMJ_Pult / rate).ToSQLFormat & ", "

                        SqlString &= "Cena_Celkem = " & (CenaMJ_Pult * quantityReceive).ToSQLFormat & ", "
                        SqlString &= "Cena_Celkem_Cizi = " & (CenaMJ_Pult * quantityReceive / rate).ToSQLFormat & ", "

                        ' The VAT amount comes from NUMERIC_DPH_Vypocet on the discounted price
                        ' CenaMJ and the row's stored rate; the unit amount is not rounded here,
                        ' and the totals multiply it by the quantity.
                        SqlString &= "Cena_MJ_DPH = " & If(hasPurchasedByBonusPoints = False, NUMERIC_DPH_Vypocet(CenaMJ, baseVatRate).DPHCastka, 0).ToSQLFormat & ", "
                        SqlString &= "Cena_Celkem_DPH = " & (If(hasPurchasedByBonusPoints = False, NUMERIC_DPH_Vypocet(CenaMJ, baseVatRate).DPHCastka, 0) * quantityReceive).ToSQLFormat & ", "
                        SqlString &= "Cena_Celkem_DPH_Cizi=" & (If(hasPurchasedByBonusPoints = False, NUMERIC_DPH_Vypocet(CenaMJ, baseVatRate).DPHCastka, 0) * quantityReceive / rate).ToSQLFormat & ", "

                        SqlString &= "Cena_MJ_PoSleve = " & CenaMJ.ToSQLFormat & ", "
                        SqlString &= "Cena_MJ_PoSleve_Cizi=" & (CenaMJ / rate).ToSQLFormat & ", "

                        SqlString &= "Cena_Celkem_PoSleve = " & (CenaMJ * quantityReceive).ToSQLFormat & ", "
                        SqlString &= "Cena_Celkem_PoSleve_Cizi=" & (CenaMJ * quantityReceive / rate).ToSQLFormat & ", "


                        SqlString &= "Sleva_Procenta = " & SlevaProcenta.ToSQLFormat & ", "
                        ' Discount amount is the list price minus the discounted price, times the
                        ' quantity. Example: 100 and 90 with quantity 2 give 20, and 0.8 in the
                        ' foreign currency at rate 25 with RateDivide False.
                        SqlString &= "Sleva_Castka = " & ((CenaMJ_Pult - CenaMJ) * quantityReceive).ToSQLFormat & ", "
                        SqlString &= "Sleva_Castka_Cizi=" & (((CenaMJ_Pult - CenaMJ) * quantityReceive) / rate).ToSQLFormat & ", "

                    Else
                        ' Same columns as the branch above, but every foreign amount is multiplied
                        ' by the rate instead of divided, so both branches must change together
                        ' when a column is added.
                        SqlString &= "Cena_MJ = " & CenaMJ_Pult.ToSQLFormat & ", "
                        SqlString &= "Cena_MJ_Cizi = " & (CenaMJ_Pult * rate).ToSQLFormat & ", "

                        SqlString &= "Cena_Celkem = " & (CenaMJ_Pult * quantityReceive).ToSQLFormat & ", "
                        SqlString &= "Cena_Celkem_Cizi = " & (CenaMJ_Pult * quantityReceive * rate).ToSQLFormat & ", "

                        SqlString &= "Cena_MJ_DPH = " & If(hasPurchasedByBonusPoints = False, NUMERIC_DPH_Vypocet(CenaMJ, baseVatRate).DPHCastka, 0).ToSQLFormat & ", "
                        SqlString &= "Cena_Celkem_DPH = " & (If(hasPurchasedByBonusPoints = False, NUMERIC_DPH_Vypocet(CenaMJ, baseVatRate).DPHCastka, 0) * quantityReceive).ToSQLFormat & ", "
                        SqlString &= "Cena_Celkem_DPH_Cizi=" & (If(hasPurchasedByBonusPoints = False, NUMERIC_DPH_Vypocet(CenaMJ, baseVatRate).DPHCastka, 0) * quantityReceive * rate).ToSQLFormat & ", "

                        SqlString &= "Cena_MJ_PoSleve = " & CenaMJ.ToSQLFormat & ", "
                        SqlString &= "Cena_MJ_PoSleve_Cizi=" & (CenaMJ * rate).ToSQLFormat & ", "

                        SqlString &= "Cena_Celkem_PoSleve = " & (CenaMJ * quantityReceive).ToSQLFormat & ", "
                        SqlString &= "Cena_Celkem_PoSleve_Cizi=" & (CenaMJ * quantityReceive * rate).ToSQLFormat & ", "


                        SqlString &= "Sleva_Procenta = " & SlevaProcenta.ToSQLFormat & ", "
                        SqlString &= "Sleva_Castka = " & ((CenaMJ_Pult - CenaMJ) * quantityReceive).ToSQLFormat & ", "
                        SqlString &= "Sleva_Castka_Cizi=" & (((CenaMJ_Pult - CenaMJ) * quantityReceive) * rate).ToSQLFormat & ", "
                    End If

                    ' The rate written is the rate of the delivery note referenced by the item's
                    ' ID_Prijemka.
                    SqlString &= "Kurz=" & rate.ToSQLFormat & " "
                    SqlString &= "WHERE       ID=" & ID

                    ' The statement ends with the Kurz column and no trailing comma, so each
                    ' column appended before it must keep its own trailing comma.
                    SQL.CommandText = SqlString
                    SQL.ExecuteNonQuery()
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Creates the outgoing row of one catalogue product on delivery note IDVydejka and returns
        ''' its ID, or -1 when the quantity is 0 or the row cannot be written. PC is the price after
        ''' discount and MOC the list price, both in currency IDMenaCeny; they are reconciled with
        ''' SlevaProcenta, converted into the note currency and the foreign currency, rounded,
        ''' signed and written together with VAT. A child line whose parent already has a row for
        ''' the same product returns that row unchanged.
        ''' </summary>
        Public Shared Function CreateItem(CSI As Session, IDVydejka As Integer, IDProdukt As Integer, IDSkladKarta As Integer, IDMJednotka As Integer, Mnozstvi As Double,
                                             Poznamka As String, CenaVydejni As Double, PC As Double, MOC As Double, IDMenaCeny As Integer, SlevaProcenta As Double, BezDPH As Boolean, IDVyrobek As Integer,
                                             Zpracovat As Boolean,
                                             IDObjednavka As Integer,
                                             IDPripad As Integer,
                                             IDObjednavkaPolozka As Integer,
                                             IDProdejce As Integer,
                                             IDParentItem As Integer,
                                             Negate As Boolean,
                                             IDReklamace As Integer,
                                             IDOriginItem As Integer,
                                             IDVratka As Integer,
                                             IDVratkaPolozka As Integer,
                                             IDPrevod As Integer,
                                             IDVozidlo As Integer,
                                             DontAddChainedItems As Boolean) As Integer

            ''"MJ" jsou Ceny na Merne Jednotce a nemusi Sediet s Cenami za Celkovy Kus 
            '  Nazevnébo name polozky pokud neni natunat z karty produktu

            Dim iDVydavka As Integer = -1
            ' Set only after the filling UPDATE succeeds; the outer handler reads it to decide
            ' whether the added row must be deleted.
            Dim itemWritten As Boolean = False
            Try

                ' Unit prices of the movement: after discount (PohybCenaMJ) and list (_Pult), each
                ' in the note currency and in the foreign currency (_Foreign).
                Dim PohybCenaMJ As Double = 0
                Dim PohybCenaMJ_Pult As Double = 0
                Dim PohybCenaMJ_Foreign As Double = 0
                Dim PohybCenaMJ_Pult_Foreign As Double = 0

                ' A zero quantity creates nothing and returns before any row is added or any rate
                ' is read.
                If Mnozstvi = 0 Then Return -1

                ' When the note has no separate foreign currency, MenaCizi equals MenaVydejky and
                ' the first branch below is taken.
                Dim MenaVydejky As Integer = DeliveryNote.IDMena(IDVydejka)
                Dim MenaCizi As Integer = DeliveryNote.IDMenaCizi(IDVydejka)
                Dim Kurz As Double = DeliveryNote.Kurz(IDVydejka)

                'Kurz
                If Kurz = 0 Then Kurz = 1

                ' Nastaveni vyberu spravneho kurzu
                Dim RateDivide As Boolean = Config.Configuration(Of Config.Global.Currencies.Currency).O.RateDivide

                ' Korekce IN.JI
                If IDMenaCeny < 1 Then IDMenaCeny = MenaVydejky

                '' Korekce Sleva
                If SlevaProcenta > 0 And PC = MOC Then PC = MOC - ((MOC / 100) * SlevaProcenta)
                ' Korekce MOC
                If SlevaProcenta = 0 And PC <> MOC Then
                    ' Discount and prices are made consistent: with a positive discount and PC
                    ' equal to MOC, PC is derived, so MOC 200 at 10 % gives PC 180; with no
                    ' discount and differing prices the discount is derived, so MOC 200 and PC 150
                    ' give 25 %, and a zero MOC takes PC so nothing is divided by zero.
                    If MOC = 0 Then MOC = PC Else SlevaProcenta = ((100 * (MOC - PC) / MOC))
                End If


                ' 1. Nastaveni Ciselneho Formatu
                ' 2. Nastaveni KOrektniho Formatu Ceny na Pohyb podle Historickeho kurzu a Meny karty
                If MenaCizi = MenaVydejky Then
                    ' Pohyb bude na mene Ceny

                    If IDMenaCeny = MenaVydejky Then
                        ' Pohyb bude na mene Ceny
                        PohybCenaMJ = PC
                        PohybCenaMJ_Pult = MOC

                        ' Without a separate foreign currency, the foreign prices are the same
                        ' numbers as the note-currency prices and Kurz is not applied.
                        PohybCenaMJ_Foreign = PC
                        PohybCenaMJ_Pult_Foreign = MOC

                    ElseIf IDMenaCeny <> MenaVydejky Then
                        ''+Zahranicni Meny
                        Dim Rate2 As Double = ERP.Culture.ExRates.ExchangeRate.GetExRate(ElvaLia.Culture.ExRates.ExRatePurposes.Invoicing, IDMenaCeny, -1).exRate

                        ' Cena pohybu v Eurech na CZK
                        PohybCenaMJ = If(RateDivide = False, PC * Rate2, PC / Rate2)
                        ' Price in a third currency: Rate2 is the invoicing exchange rate of
                        ' IDMenaCeny, and RateDivide False multiplies. Example: PC 10 at Rate2 25
                        ' gives 250 in the note currency.
                        PohybCenaMJ_Pult = If(RateDivide = False, MOC * Rate2, MOC / Rate2)

                        ' Priproveni kurzu aby cena byla stejna
                        PohybCenaMJ_Foreign = If(RateDivide = False, PohybCenaMJ / Kurz, PohybCenaMJ * Kurz)
                        ' The foreign price is derived back from the note-currency price with the
                        ' note's own Kurz, so foreign and domestic columns agree with Kurz rather
                        ' than with Rate2.
                        PohybCenaMJ_Pult_Foreign = If(RateDivide = False, PohybCenaMJ_Pult / Kurz, PohybCenaMJ_Pult * Kurz)

                    End If
                Else
                    ' Pohyb bude na mene Cizi
                    If IDMenaCeny = MenaCizi Then
                        ''+ Meny Cizi
                        PohybCenaMJ = If(RateDivide = False, PC * Kurz, PC / Kurz)
                        ' Price given in the note's foreign currency: the note-currency price is
                        ' PC times Kurz when RateDivide is False, e.g. PC 10 at Kurz 25 gives 250,
                        ' while the foreign price stays PC.
                        PohybCenaMJ_Pult = If(RateDivide = False, MOC * Kurz, MOC / Kurz)

                        PohybCenaMJ_Foreign = PC
                        PohybCenaMJ_Pult_Foreign = MOC

                    ElseIf IDMenaCeny = MenaVydejky Then
                        ' Pohyb bude na mene Cizi
                        PohybCenaMJ = PC
                        PohybCenaMJ_Pult = MOC

                        ' Price given in the note currency: the foreign price is derived, e.g. 250
                        ' at Kurz 25 gives 10 with RateDivide False.
                        PohybCenaMJ_Foreign = If(RateDivide = False, PC / Kurz, PC * Kurz)
                        PohybCenaMJ_Pult_Foreign = If(RateDivide = False, MOC / Kurz, MOC * Kurz)

                    Else
                        ' Zadal v Jine mene Ceny , mene jako documetu Cizi a Prepocet na Cizi

                        Dim Rate2 As Double = ERP.Culture.ExRates.ExchangeRate.GetExRate(ElvaLia.Culture.ExRates.ExRatePurposes.Invoicing, IDMenaCeny, -1).exRate

                        ' Cena pohybu v Eurech na CZK
                        PohybCenaMJ = If(RateDivide = False, PC * Rate2, PC / Rate2)
                        ' Third currency on a note with a foreign currency: converted into the
                        ' note currency with Rate2 first, then into the foreign currency with
                        ' Kurz.
                        PohybCenaMJ_Pult = If(RateDivide = False, MOC * Rate2, MOC / Rate2)

                        PohybCenaMJ_Foreign = If(RateDivide = False, PohybCenaMJ / Kurz, PohybCenaMJ * Kurz)
                        PohybCenaMJ_Pult_Foreign = If(RateDivide = False, PohybCenaMJ_Pult / Kurz, PohybCenaMJ_Pult * Kurz)
                    End If
                End If

                Using SQL As New SQLClient.SQLCommand
                    If IDParentItem > 0 Then
                        ' A child line is keyed by its parent item and product, so calling again
                        ' for the same pair finds the earlier row instead of adding a second one.
                        SQL.CommandText = "SELECT ID FROM DOKLADY_Polozky with (nolock) WHERE ID_PolozkaZdroj=" & IDParentItem & " AND ID_Produkt=" & IDProdukt & "  "
                        iDVydavka = SQL.ScalarInt32(0)
                    End If

                    ' An existing child row is returned as it is; its quantity and prices are not
                    ' updated, and no chained items, promotions or bonus points are processed for
                    ' it.
                    If iDVydavka > 0 Then
                        Return iDVydavka
                    End If

                    ' The row is inserted empty first and filled by the UPDATE below. If that
                    ' UPDATE fails, this row is removed again and the method returns -1.
                    iDVydavka = Database.Table.AddRow("DOKLADY_Polozky")

                    Dim IDDoklad_Vydej As Integer = -1

                    ' With an origin item, ID_Doklad_2 takes the invoice of that item, and the
                    ' unit falls back to the origin item's unit when none was given.
                    If IDOriginItem > 0 Then
                        IDDoklad_Vydej = Invoices.Issued.InvoiceItem.IDDoklad(IDOriginItem)
                        If IDMJednotka < 0 Then IDMJednotka = Invoices.Issued.InvoiceItem.IDMernaJednotka(IDOriginItem)
                    End If
                    ' Negate forces the quantity and all four prices negative whatever their input
                    ' sign, so a return line can be created from positive values.
                    If Negate = True Then
                        Mnozstvi = Math.Abs(Mnozstvi) * -1
                        PohybCenaMJ = Math.Abs(PohybCenaMJ) * -1
                        PohybCenaMJ_Pult = Math.Abs(PohybCenaMJ_Pult) * -1
                        PohybCenaMJ_Foreign = Math.Abs(PohybCenaMJ_Foreign) * -1
                        PohybCenaMJ_Pult_Foreign = Math.Abs(PohybCenaMJ_Pult_Foreign) * -1
                    End If

                    Dim UsedVat As VATRate = Nothing
                    ' The VAT rate comes from the product's catalogue item and the note's centre;
                    ' it is read even when BezDPH later zeroes the VAT columns.
                    UsedVat = Products.CatalogItem.VAT(Products.CatalogItemProduct.IDCatalogItem(IDProdukt), DeliveryNote.IDStredisko(IDVydejka))


                    ' 3. Zaokrouhleni Desetin
                    Select Case Config.Configuration(Of ERP.Config.Global.Localization.CountryOptions).O.DocumentsCountryModel
                        ' Under model U the prices are left unrounded here and VAT is rounded on
                        ' the line total below; every other model rounds the four unit prices to
                        ' CurrencyDigits, e.g. 12.3456 to 12.35 with two digits.
                        Case ElvaLia.Culture.CountryModels.U
                            ' Divka Specifik Cisla
                        Case Else
                            PohybCenaMJ = Math.Round(PohybCenaMJ, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                            PohybCenaMJ_Pult = Math.Round(PohybCenaMJ_Pult, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                            PohybCenaMJ_Foreign = Math.Round(PohybCenaMJ_Foreign, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                            PohybCenaMJ_Pult_Foreign = Math.Round(PohybCenaMJ_Pult_Foreign, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                    End Select
                    ' A negative line with an origin item and no seller inherits the seller stored
                    ' on the origin row.
                    If IDProdejce < 1 And Mnozstvi < 0 And IDOriginItem > 0 Then IDProdejce = DeliveryNoteItem.IDProdejce(IDOriginItem)

                    Dim SqlString As String
                    ' Identifying columns come first: ID_Doklad and ID_DodaciList are set to -1,
                    ' claim and return links are written only when positive, and Cena_MJ_Nakupni
                    ' only for negated lines, from CenaVydejni. The string ends with a comma so
                    ' the price columns can be appended.
                    SqlString = "
	UPDATE		DOKLADY_Polozky 
	SET			
				ID_Typ=" & Orders.DocumentItemType.Zbozi & ", 
				ID_Prijemka=" & IDVydejka & ", 
				ID_Doklad=" & -1 & ", 
				ID_Doklad_2=" & IDDoklad_Vydej & ", 
				ID_DodaciList=" & -1 & ", 
				ID_Produkt=" & IDProdukt & ", 
				ID_SkladKarta=" & IDSkladKarta & ", 
				ID_DruhPohybu=" & DruhPohybu.Vydej & ", 
				ID_MJednotka=" & IDMJednotka & ", 
				ID_Vyrobek=" & IDVyrobek & ", 
				ID_PolozkaZdroj = " & IDParentItem & " , 
				ID_Vozidlo = " & IDVozidlo & " , 
				ID_OriginItem=" & IDOriginItem & ", 
				" & If(IDReklamace > 0, " ID_Reklamace=" & IDReklamace & ", ", "") & " 
				" & If(IDVratka > 0, " ID_Vratka=" & IDVratka & ", ", "") & " 
				" & If(IDVratkaPolozka > 0, " ID_VratkaPolozka=" & IDVratkaPolozka & ", ", "") & " 
				Mnozstvi_Vydej=" & Mnozstvi.ToSQLFormat & ", 
				Cizi_Nazev='' , 
				Cizi_Kod='', 
				" & If(Negate = True, " Cena_MJ_Nakupni=" & CenaVydejni.ToSQLFormat & ", ", "") & " "

                    ' 6. Zadany Ceny Uloz
                    ' Fix Targetsingle Mnozstvi



                    If Mnozstvi < 0 Then
                        ' The quantity column above already holds the signed count; from here on
                        ' the absolute quantity is used with negative prices, so every total of a
                        ' return line comes out negative.
                        Mnozstvi = Math.Abs(Mnozstvi)
                        PohybCenaMJ = Math.Abs(PohybCenaMJ) * -1
                        PohybCenaMJ_Pult = Math.Abs(PohybCenaMJ_Pult) * -1
                        PohybCenaMJ_Foreign = Math.Abs(PohybCenaMJ_Foreign) * -1
                        PohybCenaMJ_Pult_Foreign = Math.Abs(PohybCenaMJ_Pult_Foreign) * -1
                    End If

                    Dim CenaMJ_DPH As Double = 0
                    Dim Cena_Celkem_DPH As Double = 0
                    Dim Cena_Celkem_DPH_Cizi As Double = 0

                    Dim Cena_Celkem_DPH_Foreign As Double = 0

                    Select Case Config.Configuration(Of ERP.Config.Global.Localization.CountryOptions).O.DocumentsCountryModel
                        ' Model U takes VAT of the line total and rounds once; other models round
                        ' the unit VAT and multiply by the quantity. The two can land a cent
                        ' apart: a unit VAT of 0.333 rounds to 0.33 and gives 0.99 for three
                        ' units, whereas model U rounds the amount computed for all three units.
                        Case ElvaLia.Culture.CountryModels.U
                            ' 2. Vypocet DPH a Po Sleve
                            CenaMJ_DPH = Math.Round(NUMERIC_DPH_Vypocet(PohybCenaMJ, UsedVat.Sazba).DPHCastka, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                            Cena_Celkem_DPH = Math.Round(NUMERIC_DPH_Vypocet(PohybCenaMJ * Mnozstvi, UsedVat.Sazba).DPHCastka, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                            Cena_Celkem_DPH_Cizi = Math.Round(NUMERIC_DPH_Vypocet(PohybCenaMJ_Foreign, UsedVat.Sazba).DPHCastka, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)

                            Cena_Celkem_DPH_Foreign = Math.Round(NUMERIC_DPH_Vypocet(PohybCenaMJ_Foreign * Mnozstvi, UsedVat.Sazba).DPHCastka, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                        Case Else
                            CenaMJ_DPH = Math.Round(NUMERIC_DPH_Vypocet(PohybCenaMJ, UsedVat.Sazba).DPHCastka, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                            Cena_Celkem_DPH = Math.Round(NUMERIC_DPH_Vypocet(PohybCenaMJ, UsedVat.Sazba).DPHCastka, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits) * Mnozstvi
                            Cena_Celkem_DPH_Cizi = Math.Round(NUMERIC_DPH_Vypocet(PohybCenaMJ_Foreign, UsedVat.Sazba).DPHCastka, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)

                            Cena_Celkem_DPH_Foreign = Math.Round(NUMERIC_DPH_Vypocet(PohybCenaMJ_Foreign, UsedVat.Sazba).DPHCastka, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits) * Mnozstvi

                    End Select

                    If Mnozstvi < 0 Then
                        CenaMJ_DPH = Math.Abs(CenaMJ_DPH) * -1
                        Cena_Celkem_DPH = Math.Abs(Cena_Celkem_DPH) * -1
                        Cena_Celkem_DPH_Cizi = Math.Abs(Cena_Celkem_DPH_Cizi) * -1

                        Cena_Celkem_DPH_Foreign = Math.Abs(Cena_Celkem_DPH_Foreign) * -1
                    End If


                    ' Cena_MJ holds the list price and Cena_MJ_PoSleve the price after discount;
                    ' each total multiplies its unit price by the absolute quantity.
                    SqlString &= "Cena_MJ = " & PohybCenaMJ_Pult.ToSQLFormat & ", "
                    SqlString &= "Cena_MJ_Cizi = " & PohybCenaMJ_Pult_Foreign.ToSQLFormat & ", "

                    SqlString &= "Cena_Celkem = " & (PohybCenaMJ_Pult * Math.Abs(Mnozstvi)).ToSQLFormat & ", "
                    SqlString &= "Cena_Celkem_Cizi = " & (PohybCenaMJ_Pult_Foreign * Math.Abs(Mnozstvi)).ToSQLFormat & ", "


                    ' BezDPH writes zero VAT amounts, a zero DPHSazba and a fixed ID_DPH further
                    ' below, regardless of the catalogue rate.
                    SqlString &= "Cena_MJ_DPH = " & If(BezDPH = False, CenaMJ_DPH, 0).ToSQLFormat & ", "
                    SqlString &= "Cena_Celkem_DPH = " & If(BezDPH = False, Cena_Celkem_DPH, 0).ToSQLFormat & ", "
                    SqlString &= "Cena_Celkem_DPH_Cizi=" & (If(BezDPH = False, Cena_Celkem_DPH_Foreign, 0)).ToSQLFormat & ", "

                    SqlString &= "Cena_MJ_PoSleve = " & PohybCenaMJ.ToSQLFormat & ", "
                    SqlString &= "Cena_MJ_PoSleve_Cizi=" & PohybCenaMJ_Foreign.ToSQLFormat & ", "

                    SqlString &= "Cena_Celkem_PoSleve = " & (PohybCenaMJ * Math.Abs(Mnozstvi)).ToSQLFormat & ", "
                    SqlString &= "Cena_Celkem_PoSleve_Cizi=" & (PohybCenaMJ_Foreign * Math.Abs(Mnozstvi)).ToSQLFormat & ", "


                    SqlString &= "Sleva_Procenta = " & SlevaProcenta.ToSQLFormat & ", "
                    ' For a positive discount the amount is taken as absolute, so a return line
                    ' still stores a positive discount; with no discount the signed difference is
                    ' kept. Example: list -200 and after-discount -180 at 10 % for quantity 2 give
                    ' 40, not -40.
                    SqlString &= "Sleva_Castka = " & (If(SlevaProcenta > 0, Math.Abs(PohybCenaMJ_Pult - PohybCenaMJ), PohybCenaMJ_Pult - PohybCenaMJ) * Math.Abs(Mnozstvi)).ToSQLFormat & ", "
                    SqlString &= "Sleva_Castka_Cizi=" & (If(SlevaProcenta > 0, Math.Abs(PohybCenaMJ_Pult_Foreign - PohybCenaMJ_Foreign), PohybCenaMJ_Pult_Foreign - PohybCenaMJ_Foreign) * Math.Abs(Mnozstvi)).ToSQLFormat & ", "



                    ' The rate stored is the note's Kurz after the zero-to-1 correction above.
                    SqlString &= "Kurz=" & Kurz.ToSQLFormat & ", "


                    SqlString &= "			DPHSazba=" & If(BezDPH = False, UsedVat.Sazba, 0).ToSQLFormat & ", "
                    SqlString &= "           ID_DPH=" & If(BezDPH = False, UsedVat.IDSazba, 15938) & ", "
                    ' PrijmoutNaSklad is 1 for every product line, while PrijmutoNaSklad follows
                    ' Zpracovat; service and text lines set both to 0.
                    SqlString &= "           PrijmoutNaSklad=" & 1 & ", "
                    SqlString &= "           PrijmutoNaSklad=" & If(Zpracovat = True, 1, 0) & ", "

                    SqlString &= "           Je_Zaokrouhleni=" & 0 & ", "
                    ' Only the note text is passed as a parameter; every other value is
                    ' concatenated into the statement text.
                    SqlString &= "           Poznamka=" & SQL.AddParameter("@Poznamka", SqlDbType.NVarChar, Poznamka) & ", "

                    SqlString &= "           ID_Objednavka=" & IDObjednavka & ", "
                    SqlString &= "           ID_Pripad=" & IDPripad & ", "
                    SqlString &= "           ID_Objednavka_Polozka=" & IDObjednavkaPolozka & ", "

                    SqlString &= "           ID_Prodejce=" & IDProdejce & ", "
                    ' Both dates are set to the current moment when the row is created.
                    SqlString &= "           WarrantyTo=" & Date.Now.ToSQLDate & ", "
                    SqlString &= "           ExpirationTo=" & Date.Now.ToSQLDate & " "
                    SqlString &= "            "

                    SqlString &= "WHERE       ID=" & iDVydavka

                    Try


                        SQL.CommandText = SqlString

                        SQL.ExecuteNonQuery(5)
                        itemWritten = True

                    Catch ex As Exception
                        RemoveEmptyRow(iDVydavka)

                        Dim Msg As String = ""
                        ' The logged message names the product by catalogue code and brand; for a
                        ' child line it also names the parent, whose product is read from
                        ' IDParentItem through the invoice item helper.
                        If IDParentItem > 0 Then
                            Msg &= "Příplatek " & Products.CatalogItemBase.Code(Products.CatalogItemProduct.IDCatalogItem(IDProdukt)) & " " & Products.CatalogItem.BrandName(Products.CatalogItemProduct.IDCatalogItem(IDProdukt)) & " " & vbNewLine
                            Msg &= "k produktu " & Products.CatalogItemBase.Code(Products.CatalogItemProduct.IDCatalogItem(Invoices.Issued.InvoiceItem.IDCatalogItemProduct(IDParentItem))) & " " & Products.CatalogItem.BrandName(Products.CatalogItemProduct.IDCatalogItem(Invoices.Issued.InvoiceItem.IDCatalogItemProduct(IDParentItem))) & " "
                        Else
                            Msg &= "Produkt " & Products.CatalogItemBase.Code(Products.CatalogItemProduct.IDCatalogItem(IDProdukt)) & " " & Products.CatalogItem.BrandName(Products.CatalogItemProduct.IDCatalogItem(IDProdukt)) & " "
                        End If
                        Msg &= "nebyl přidán do dodacího listu"

                        Logger.LogEx(ex, MethodBase.GetCurrentMethod, Msg, False)

                        Return -1
                    End Try
                End Using


                ' Chained items and promotion closing run only when IDPrevod is exactly -1; any
                ' other value, including 0, skips both, and DontAddChainedItems skips the chained
                ' items alone.
                If IDPrevod = -1 And DontAddChainedItems = False Then
                    DeliveryNote.AddChainedItem(CSI, IDVydejka, iDVydavka, Zpracovat, Nothing)
                End If

                ' Promotion items are closed for this product in the warehouse that owns card
                ' IDSkladKarta.
                If IDPrevod = -1 Then
                    ' update Promotion Items 
                    Promotions.CenoveAkce.CloseActionItems(IDProdukt, Products.WhsCard.IDSklad(IDSkladKarta))
                End If

                ' Bonus points are booked for the new row only when the order item ID is positive
                ' and PurchaseByBonusPointsOrder reports more than 0; And evaluates both sides, so
                ' the lookup also runs for order item IDs below 1.
                If BonusSystem.BonusPoints.PurchaseByBonusPointsOrder(IDObjednavkaPolozka) > 0 And IDObjednavkaPolozka > 0 Then
                    ' token for  ObjednavkaPolozka
                    ERP.BonusSystem.BonusPoints.UpdateUsedBonusPointsFromOrder(IDObjednavkaPolozka, iDVydavka, DeliveryNote.IDOdberatel(IDVydejka))
                End If

                Return iDVydavka
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                ' Only a row that this call added and never filled is deleted; it then counts as
                ' not created and -1 is returned.
                If itemWritten = False And iDVydavka > 0 Then
                    RemoveEmptyRow(iDVydavka)
                    Return -1
                End If
                ' Any exception after the row is filled returns the row ID instead of -1. The caller
                ' cannot tell a full success from a failure in chained items, promotions or bonus
                ' points.
                Return iDVydavka
            End Try
        End Function

        ''' <summary>
        ''' Deletes item row ID whatever it holds; the callers in this class pass only IDs of rows
        ''' they have just added. Errors are logged and swallowed, so a failed delete leaves the
        ''' empty row in the table.
        ''' </summary>
        Friend Shared Sub RemoveEmptyRow(ID As Integer)
            Try
                Using SQL As New SQLClient.SQLCommand
                    SQL.CommandText = "DELETE FROM DOKLADY_Polozky WHERE ID=" & ID
                    SQL.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>
        ''' Creates or refreshes the row of service IDSluzba on note IDVydejka and returns its ID,
        ''' or -1 on failure. The price comes from the price lookup for the note's customer and
        ''' recipient, unless HasDifferentPrice supplies MOC, PC and a discount, converted into the
        ''' note currency; the service's VAT rate and base unit are used. Unlike CreateItem, an
        ''' existing child row for the same parent and service is updated, not just returned.
        ''' </summary>
        Public Shared Function CreateItemService(IDVydejka As Integer, IDSluzba As Integer, IDParentItem As Integer, Mnozstvi As Double, Negate As Boolean, HasDifferentPrice As Boolean, MOC As Double, PC As Double, IDMenaCeny As Integer, SlevaProcenta As Double, IDOrder As Integer, IDOrderItem As Integer) As Integer
            Using sql As New SQLClient.SQLCommand
                ' Set only when this call adds the row, so a failure deletes a new row but leaves
                ' a reused row in place.
                Dim addedID As Integer = -1
                Try

                    Dim newIDItem As Integer = -1

                    Dim Kurz As Double = DeliveryNote.Kurz(IDVydejka)

                    'Kurz
                    If Kurz = 0 Then Kurz = 1

                    ' Nastaveni vyberu spravneho kurzu
                    Dim useMultiple As Boolean = Config.Configuration(Of Config.Global.Currencies.Currency).O.RateDivide

                    ' Negate forces the quantity negative; the prices are signed later from this
                    ' quantity.
                    If Negate = True Then Mnozstvi = Math.Abs(Mnozstvi) * -1

                    If IDParentItem > 0 Then
                        sql.CommandText = "SELECT ID FROM DOKLADY_Polozky with (nolock) WHERE ID_PolozkaZdroj=" & IDParentItem & " AND ID_Produkt=" & IDSluzba
                        newIDItem = sql.ScalarInt32(0)
                        ' No match is turned into -1 so the check below adds a new row.
                        If newIDItem = 0 Then newIDItem = -1
                    End If
                    Dim odberatel = DeliveryNote.IDOdberatel(IDVydejka)
                    Dim prijemce = DeliveryNote.IDPrijemce(IDVydejka)
                    Dim IDStredisko = DeliveryNote.IDStredisko(IDVydejka)
                    ' VAT
                    Dim UsedVat As VATRate = Products.CatalogItem.VAT(IDSluzba, IDStredisko)

                    '' Price ' LOAD PRICES and Discounts for customer
                    Dim PriceToAdd As Prices.Product.TemporaryCatalogItemPrice = Prices.Product.Price.CenaNew(odberatel, prijemce, IDSluzba, False, -1)
                    If HasDifferentPrice = True Then
                        ' Take diferent price for customer
                        If IDMenaCeny > 0 And IDMenaCeny <> DeliveryNote.IDMena(IDVydejka) Then
                            ' A price in the note's foreign currency is converted with the note's
                            ' Kurz, any other currency with the invoicing exchange rate; prices
                            ' already in the note currency, or with IDMenaCeny below 1, stay as
                            ' given. Example: MOC 10 at rate 25 with RateDivide False becomes 250.
                            Dim Rate2 As Double = If(IDMenaCeny = DeliveryNote.IDMenaCizi(IDVydejka), Kurz, ERP.Culture.ExRates.ExchangeRate.GetExRate(ElvaLia.Culture.ExRates.ExRatePurposes.Invoicing, IDMenaCeny, -1).exRate)
                            MOC = If(useMultiple = False, MOC * Rate2, MOC / Rate2)
                            PC = If(useMultiple = False, PC * Rate2, PC / Rate2)
                        End If
                        ' The override replaces the list and after-discount prices and puts
                        ' SlevaProcenta into RabatDodatecny, while the percentage written below is
                        ' read from RabatCelkem.
                        PriceToAdd.CenaPultova = Math.Round(MOC, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                        PriceToAdd.CenaProdejni = Math.Round(PC, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                        PriceToAdd.RabatDodatecny = SlevaProcenta
                    End If

                    ' Take tax of price
                    Dim VATValue = NUMERIC_DPH_Vypocet(PriceToAdd.CenaProdejni, UsedVat.Sazba)


                    ' The unit written is always the service's base unit, not a unit chosen by the
                    ' caller.
                    Dim IDJednotka_Doklad As Integer = Products.CatalogItemService.MernaJednotka_Zakladni(IDSluzba)

                    If newIDItem < 1 Then
                        newIDItem = Database.Table.AddRow("DOKLADY_Polozky")
                        addedID = newIDItem
                    End If

                    Dim SQLString As String = ""
                    SQLString += "UPDATE  DOKLADY_Polozky "
                    SQLString += "SET "
                    SQLString &= "ID_Produkt = " & IDSluzba & ", "                       ' Service ID

                    SQLString &= "ID_Prijemka = " & IDVydejka & ", "
                    SQLString &= "ID_DruhPohybu = " & DruhPohybu.Vydej & ", "

                    SQLString &= "ID_MJednotka = " & IDJednotka_Doklad & ", "                       ' Service Standard Unit

                    SQLString &= "ID_DPH = " & UsedVat.IDSazba & ", "                        ' Service VAT rate

                    SQLString &= "ID_PolozkaZdroj = " & IDParentItem & " , "
                    SQLString &= "Mnozstvi_Vydej = " & Mnozstvi.ToSQLFormat & " ,  "

                    ' Prices are negated and rounded here, and VATValue is taken again from the
                    ' result, so the VAT fields carry the prices' sign. Mnozstvi_Vydej was
                    ' already written with its sign.
                    If Mnozstvi < 0 Then
                        PriceToAdd.CenaPultova = Math.Abs(PriceToAdd.CenaPultova) * -1
                        PriceToAdd.CenaProdejni = Math.Abs(PriceToAdd.CenaProdejni) * -1
                        Mnozstvi = Math.Abs(Mnozstvi)
                    End If
                    PriceToAdd.CenaPultova = Math.Round(PriceToAdd.CenaPultova, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)

                    PriceToAdd.CenaProdejni = Math.Round(PriceToAdd.CenaProdejni, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                    VATValue = NUMERIC_DPH_Vypocet(PriceToAdd.CenaProdejni, UsedVat.Sazba)


                    ' The branches differ only in dividing or multiplying by Kurz for the _Cizi
                    ' columns. Example: list 250, after discount 200, quantity 2 and Kurz 25 with
                    ' RateDivide False give Cena_Celkem 500, Cena_Celkem_Cizi 20 and Sleva_Castka
                    ' 100.
                    If useMultiple = False Then

                        SQLString &= "Cena_MJ = " & PriceToAdd.CenaPultova.ToSQLFormat & ", "
                        SQLString &= "Cena_MJ_Cizi = " & (PriceToAdd.CenaPultova / Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_Celkem = " & (PriceToAdd.CenaPultova * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_Cizi = " & (PriceToAdd.CenaPultova * Mnozstvi / Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_MJ_DPH = " & VATValue.DPHCastka.ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_DPH = " & (VATValue.DPHCastka * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_DPH_Cizi=" & ((VATValue.DPHCastka * Mnozstvi) / Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_MJ_PoSleve = " & PriceToAdd.CenaProdejni.ToSQLFormat & ", "
                        SQLString &= "Cena_MJ_PoSleve_Cizi=" & (PriceToAdd.CenaProdejni / Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_Celkem_PoSleve = " & (PriceToAdd.CenaProdejni * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_PoSleve_Cizi=" & ((PriceToAdd.CenaProdejni * Mnozstvi) / Kurz).ToSQLFormat & ", "

                        SQLString &= "Sleva_Procenta = " & PriceToAdd.RabatCelkem.ToSQLFormat & ", "
                        SQLString &= "Sleva_Castka = " & ((PriceToAdd.CenaPultova - PriceToAdd.CenaProdejni) * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Sleva_Castka_Cizi=" & (((PriceToAdd.CenaPultova - PriceToAdd.CenaProdejni) * Mnozstvi) / Kurz).ToSQLFormat & ", "

                        SQLString &= "Kurz=" & Kurz.ToSQLFormat & ", "
                    Else

                        SQLString &= "Cena_MJ = " & PriceToAdd.CenaPultova.ToSQLFormat & ", "
                        SQLString &= "Cena_MJ_Cizi = " & (PriceToAdd.CenaPultova * Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_Celkem = " & (PriceToAdd.CenaPultova * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_Cizi = " & (PriceToAdd.CenaPultova * Mnozstvi * Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_MJ_DPH = " & VATValue.DPHCastka.ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_DPH = " & (VATValue.DPHCastka * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_DPH_Cizi=" & ((VATValue.DPHCastka * Mnozstvi) * Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_MJ_PoSleve = " & PriceToAdd.CenaProdejni.ToSQLFormat & ", "
                        SQLString &= "Cena_MJ_PoSleve_Cizi=" & (PriceToAdd.CenaProdejni * Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_Celkem_PoSleve = " & (PriceToAdd.CenaProdejni * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_PoSleve_Cizi=" & ((PriceToAdd.CenaProdejni * Mnozstvi) * Kurz).ToSQLFormat & ", "

                        SQLString &= "Sleva_Procenta = " & PriceToAdd.RabatCelkem.ToSQLFormat & ", "
                        SQLString &= "Sleva_Castka = " & ((PriceToAdd.CenaPultova - PriceToAdd.CenaProdejni) * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Sleva_Castka_Cizi=" & (((PriceToAdd.CenaPultova - PriceToAdd.CenaProdejni) * Mnozstvi) * Kurz).ToSQLFormat & ", "

                        SQLString &= "Kurz=" & Kurz.ToSQLFormat & ", "
                    End If

                    ' Service lines never move stock: both stock flags are 0, the purchase price
                    ' is 0.0 and ID_Pripad is -1 whatever order is linked.
                    SQLString &= "PrijmoutNaSklad=0 , "
                    SQLString &= "PrijmutoNaSklad=0 , "

                    SQLString &= "ID_Objednavka=" & IDOrder & ", "
                    SQLString &= "ID_Objednavka_Polozka=" & IDOrderItem & ", "

                    SQLString &= "Poznamka = '' , "
                    SQLString &= "DPHSazba = " & UsedVat.Sazba.ToSQLFormat & ", "
                    SQLString &= "Cena_MJ_Nakupni = 0.0, "
                    SQLString &= "Je_Zaokrouhleni = 0, "
                    ' ID_Typ marks the row as a service line, which is what separates it from
                    ' product and text rows in the same table.
                    SQLString &= "ID_Typ = " & Orders.DocumentItemType.Sluzba & ", "
                    SQLString &= "ID_Pripad = -1 "

                    SQLString &= "WHERE      ID=" & newIDItem

                    sql.CommandText = SQLString
                    sql.ExecuteNonQuery()

                    Return newIDItem


                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    ' Only a row added by this call is removed; a reused child row keeps its
                    ' earlier values because the failed UPDATE changed nothing.
                    If addedID > 0 Then RemoveEmptyRow(addedID)
                    Return -1
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Adds or updates a free-text line with no product, no unit and no discount, and returns
        ''' its ID, or -1 on failure. A row added before a failing UPDATE is removed again.
        ''' </summary>
        Public Shared Function CreateItemOutText(IDVydejka As Integer, Text As String, ByVal Mnozstvi As Double, ByVal CenaMJ As Double, BezDPH As Boolean, IDParentItem As Integer, IDParentItemIDProdukt As Integer, IDOrder As Integer, IDOrderItem As Integer, IDDPH As Integer) As Integer

            Using SQL As New SQLClient.SQLCommand

                Dim iDVydavka As Integer = -1
                Dim addedID As Integer = -1
                ' A zero rate is replaced by 1 below, so foreign amounts equal the note-currency
                ' amounts instead of dividing by zero.
                Dim Kurz As Double = DeliveryNote.Kurz(IDVydejka)

                'Kurz
                If Kurz = 0 Then Kurz = 1

                ' Nastaveni vyberu spravneho kurzu
                Dim RateDivide As Boolean = Config.Configuration(Of Config.Global.Currencies.Currency).O.RateDivide


                Try

                    ' Is rack?
                    If IDParentItem > 0 Then
                        ' A text line under a parent is found again by note, parent and the same
                        ' CorrectSQLString(Text, 80) value that is written into Nazev_2, so a
                        ' repeated call with the same text reuses its earlier row.
                        SQL.CommandText = "SELECT ID FROM DOKLADY_Polozky with (nolock) WHERE ID_Prijemka=" & IDVydejka & " AND ID_PolozkaZdroj=" & IDParentItem & " AND Nazev_2='" & Utils.Strings.CorrectSQLString(Text, 80) & "' "
                        iDVydavka = SQL.ScalarInt32(0)
                    End If

                    ' Without a parent, or without a match, a new row is added and recorded in
                    ' addedID so that a failure removes it.
                    If iDVydavka < 1 Then
                        iDVydavka = Database.Table.AddRow("DOKLADY_Polozky")
                        addedID = iDVydavka
                    End If

                    ' Merna Jednotka
                    Dim IDJednotka_Doklad As Integer = -1

                    Dim iDStredisko = DeliveryNote.IDStredisko(IDVydejka)
                    ' VAT
                    Dim baseVatRate As Double = 0
                    ' An explicit IDDPH is looked up for the note's centre; -1 takes the
                    ' configured default service VAT ID and also writes that ID; BezDPH takes the
                    ' ID of the centre's zero rate with a rate of 0.
                    If BezDPH = False Then
                        If IDDPH <> -1 Then
                            baseVatRate = VATRate.GetDPHValue(IDDPH, iDStredisko)
                        Else
                            IDDPH = ERP.Config.Configuration(Of Config.Global.Products.General).O.KartaSluzbyDPHSazba
                            baseVatRate = VATRate.GetDPHValue(ERP.Config.Configuration(Of Config.Global.Products.General).O.KartaSluzbyDPHSazba, iDStredisko)
                        End If
                    Else
                        IDDPH = VATRate.GetDPHIDByValue(0, iDStredisko)
                        baseVatRate = 0
                    End If

                    ' VAT is taken again after the sign flip and rounding below, so it follows
                    ' the stored price.
                    Dim VATValue As ElvaLia.Prices.CoreOld.structure_DPH = NUMERIC_DPH_Vypocet(CenaMJ, baseVatRate)

                    Dim SQLString As String = ""
                    SQLString += "UPDATE  DOKLADY_Polozky "
                    SQLString += "SET "
                    SQLString &= "ID_Produkt = " & (-1) & ", "                       ' Service ID

                    SQLString &= "ID_Prijemka = " & IDVydejka & ", "
                    SQLString &= "ID_DruhPohybu = " & DruhPohybu.Vydej & ", "

                    SQLString &= "ID_MJednotka = " & IDJednotka_Doklad & ", "                       ' Service Standard Unit
                    ' The parent's product ID is kept in ID_ASTKarta, the only product reference a
                    ' text line carries.
                    SQLString &= "ID_ASTKarta = " & IDParentItemIDProdukt & " , "

                    SQLString &= "ID_PolozkaZdroj = " & IDParentItem & " , "
                    SQLString &= "ID_DPH = " & IDDPH & ", "                        ' Service VAT rate
                    SQLString &= "Nazev_2='" & Utils.Strings.CorrectSQLString(Text, 80) & "' , "

                    ' The quantity is written with its sign before the flip below, as in the other
                    ' creators, so only the quantity column shows a return.
                    SQLString &= "Mnozstvi_Vydej = " & Mnozstvi.ToSQLFormat & " ,  "

                    If Mnozstvi < 0 Then
                        CenaMJ = Math.Abs(CenaMJ) * -1
                        Mnozstvi = Math.Abs(Mnozstvi)
                    End If
                    ' Only the unit price is rounded; totals and foreign amounts multiply the
                    ' rounded price without rounding again. Example: 33.333 with two digits
                    ' becomes 33.33, and quantity 3 gives 99.99.
                    CenaMJ = Math.Round(CenaMJ, Configuration(Of Config.Global.Localization.Rounding).O.CurrencyDigits)
                    VATValue = NUMERIC_DPH_Vypocet(CenaMJ, baseVatRate)

                    ' RateDivide False divides by Kurz for the _Cizi columns, True multiplies.
                    ' Example: CenaMJ 250 at Kurz 25 gives Cena_MJ_Cizi 10 when False.
                    If RateDivide = False Then

                        SQLString &= "Cena_MJ = " & CenaMJ.ToSQLFormat & ", "
                        SQLString &= "Cena_MJ_Cizi = " & (CenaMJ / Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_Celkem = " & (CenaMJ * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_Cizi = " & (CenaMJ * Mnozstvi / Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_MJ_DPH = " & VATValue.DPHCastka.ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_DPH = " & (VATValue.DPHCastka * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_DPH_Cizi=" & ((VATValue.DPHCastka * Mnozstvi) / Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_MJ_PoSleve = " & CenaMJ.ToSQLFormat & ", "
                        SQLString &= "Cena_MJ_PoSleve_Cizi=" & (CenaMJ / Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_Celkem_PoSleve = " & (CenaMJ * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_PoSleve_Cizi=" & ((CenaMJ * Mnozstvi) / Kurz).ToSQLFormat & ", "


                        ' List and after-discount prices are the same value, so all discount
                        ' columns are 0 in both branches.
                        SQLString &= "Sleva_Procenta = " & (0).ToSQLFormat & ", "
                        SQLString &= "Sleva_Castka = " & (0).ToSQLFormat & ", "

                        SQLString &= "Sleva_Castka_Cizi=" & (0).ToSQLFormat & ", "
                        SQLString &= "Kurz=" & Kurz.ToSQLFormat & ", "
                    Else
                        SQLString &= "Cena_MJ = " & CenaMJ.ToSQLFormat & ", "
                        SQLString &= "Cena_MJ_Cizi = " & (CenaMJ * Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_Celkem = " & (CenaMJ * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_Cizi = " & (CenaMJ * Mnozstvi * Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_MJ_DPH = " & VATValue.DPHCastka.ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_DPH = " & (VATValue.DPHCastka * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_DPH_Cizi=" & ((VATValue.DPHCastka * Mnozstvi) * Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_MJ_PoSleve = " & CenaMJ.ToSQLFormat & ", "
                        SQLString &= "Cena_MJ_PoSleve_Cizi=" & (CenaMJ * Kurz).ToSQLFormat & ", "

                        SQLString &= "Cena_Celkem_PoSleve = " & (CenaMJ * Mnozstvi).ToSQLFormat & ", "
                        SQLString &= "Cena_Celkem_PoSleve_Cizi=" & ((CenaMJ * Mnozstvi) * Kurz).ToSQLFormat & ", "

                        SQLString &= "Sleva_Procenta = " & (0).ToSQLFormat & ", "
                        SQLString &= "Sleva_Castka = " & (0).ToSQLFormat & ", "
                        SQLString &= "Sleva_Castka_Cizi=" & (0).ToSQLFormat & ", "
                        SQLString &= "Kurz=" & Kurz.ToSQLFormat & ", "
                    End If

                    SQLString &= "PrijmoutNaSklad=0 , "
                    SQLString &= "PrijmutoNaSklad=0 , "

                    SQLString &= "ID_Objednavka=" & IDOrder & ", "
                    SQLString &= "ID_Objednavka_Polozka=" & IDOrderItem & ", "

                    SQLString &= "Poznamka = '' , "
                    ' DPHSazba stores the rate chosen above, which is 0 for BezDPH lines.
                    SQLString &= "DPHSazba = " & baseVatRate.ToSQLFormat & ", "
                    SQLString &= "Cena_MJ_Nakupni = 0.0, "
                    SQLString &= "Je_Zaokrouhleni = 0, "
                    ' ID_Typ marks the row as a text line, distinct from the product and service
                    ' types set by the other creators.
                    SQLString &= "ID_Typ = " & Orders.DocumentItemType.Ostatni & ", "
                    SQLString &= "ID_Pripad = -1 "

                    SQLString &= "WHERE      ID=" & iDVydavka

                    SQL.CommandText = SQLString
                    SQL.ExecuteNonQuery()

                    Return iDVydavka

                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    ' Only a row this call added is removed; a reused text row keeps its earlier
                    ' values.
                    If addedID > 0 Then RemoveEmptyRow(addedID)
                    Return -1
                End Try
            End Using

        End Function

#End Region

    End Class


End Namespace
