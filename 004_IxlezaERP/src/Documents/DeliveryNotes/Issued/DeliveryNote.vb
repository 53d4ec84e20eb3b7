' Manages issued delivery notes kept as rows of DOKLADY_Prijemky, with their lines in
' DOKLADY_Polozky, through shared members keyed by document or line ID. The Create overloads
' funnel into one method that reserves a series number, inserts a row and fills its header. Unless
' the note is a transfer, that method then snapshots the customer and recipient addresses through
' ImportInfoOdberatel and ImportInfoPrijemce. AddChainedItems walks the goods lines of a note and
' hands each one to AddChainedItem, which adds the catalog's chained goods, services and text
' surcharges as child lines linked to the parent line. The indexed properties read or write single
' header columns, and the InterniVydejka setter also rewrites line prices and strips partner data;
' the methods and that setter log exceptions instead of rethrowing them.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Catalogs.Products
Imports Ixleza.ERP.Documents.Orders
Imports Ixleza.ERP.Documents.Invoices.Issued
Namespace Documents.DeliveryNotes.Issued
''' <summary>
''' Every member shown here is Shared and works on the database row whose ID it is given, so no
''' instance has to be created or loaded first.
''' </summary>
Public Class DeliveryNote
    Inherits DeliveryNoteBase

#Region "Properties"
    ''' <summary>
    ''' Backed by the ID_Dodavatel column, which Create fills from its IDOdberatel argument; the
    ''' getter falls back to -1 when no value is found.
    ''' </summary>
    Public Shared Property IDOdberatel(ByVal ID As Integer) As Integer
        Get
            Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Dodavatel", -1)
        End Get
        Set(ByVal value As Integer)
            Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Dodavatel") = value
        End Set
    End Property

    ''' <summary>
    ''' Create writes the recipient ID into ID_Objednatel, so right after Create this equals
    ''' IDPrijemce; the getter falls back to -1.
    ''' </summary>
    Public Shared Property IDObjednatel(ByVal ID As Integer) As Integer
        Get
            Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Objednatel", -1)
        End Get
        Set(ByVal value As Integer)
            Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Objednatel") = value
        End Set
    End Property

    ''' <summary>
    ''' AddChainedItem reads this to fetch the chained items that apply to the recipient, and
    ''' InterniVydejka resets it to -1 together with the other two partner IDs.
    ''' </summary>
    Public Shared Property IDPrijemce(ByVal ID As Integer) As Integer
        Get
            Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Prijemce", -1)
        End Get
        Set(ByVal value As Integer)
            Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Prijemce") = value
        End Set
    End Property

    ''' <summary>
    ''' The getter falls back to 1, and the InterniVydejka setter forces 1 before it rewrites the
    ''' line prices.
    ''' </summary>
    Public Shared Property Kurz(ByVal ID As Integer) As Double
        Get
            Return Database.Values.DBValue_Double(ID, Database.TablesForValues.DOKLADY_Prijemky, "Kurz", 1)
        End Get
        Set(ByVal value As Double)
            Database.Values.DBValue_Double(ID, Database.TablesForValues.DOKLADY_Prijemky, "Kurz") = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only here; in this class ID_Mena is written only by Create, from
    ''' Culture.Currency.Info.ID, while the partner's own currency goes to ID_Mena_Cizi.
    ''' </summary>
    Public Shared ReadOnly Property IDMena(ByVal ID As Integer) As Integer
        Get
            Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Mena", -1, True)
        End Get
    End Property

    ''' <summary>
    ''' Setting True converts the note to an internal one by resetting the rate, rewriting every
    ''' line price and clearing the partner data; setting False only writes the flag and leaves
    ''' prices and partners as they are.
    ''' </summary>
    Public Shared Property InterniVydejka(ByVal ID As Integer) As Boolean
        Get
            Return Database.Values.DBValue_Boolean(ID, Database.TablesForValues.DOKLADY_Prijemky, "Je_Interni")
        End Get
        Set(ByVal value As Boolean)
            ' An exception at any step is logged and ends the setter, so Je_Interni is written
            ' only after every preceding statement has completed.
            Try
                Using c As New SQLClient.SQLCommand()
                    If value = True Then
                        Kurz(ID) = 1
                        ' Every line of this note is read. Its purchase price is passed as both
                        ' price arguments of UpdateCastka_Vydej, with 0 as the last one. A line
                        ' with Cena_MJ_Nakupni 12.5 therefore gives UpdateCastka_Vydej(ID, 12.5,
                        ' 12.5, 0).
                        c.CommandText = "SELECT ID, Cena_MJ_Nakupni FROM DOKLADY_Polozky with (nolock) WHERE ID_Prijemka=" & ID
                        While c.Read()
                            Dim N As Double = c.Reader("Cena_MJ_Nakupni").ToString.ToDouble()
                            ' An ID that does not parse is passed on as -1.
                            Call DeliveryNoteItem.UpdateCastka_Vydej(c.Reader("ID").ToString.ToInt32(-1), N, N, 0)
                        End While
                        ' After the prices are rewritten, the same command is reused to set the
                        ' three partner IDs to -1 and blank the listed customer and recipient
                        ' address columns of this note only.
                        c.CommandText = (" " & vbNewLine &
                        vbTab & "UPDATE" & vbTab & vbTab & "DOKLADY_Prijemky " & vbNewLine &
                        vbTab & "SET" & vbTab & vbTab & vbTab & "ID_Dodavatel=-1, " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "ID_Objednatel=-1, " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "ID_Prijemce=-1, " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_ODB_Nazev= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_ODB_Ulice= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_ODB_Mesto= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_ODB_PSC= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_ODB_Kraj= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_ODB_Stat= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_ODB_ICO= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_ODB_DIC= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_PRJ_Nazev= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_PRJ_Ulice= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_PRJ_Mesto= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_PRJ_PSC= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_PRJ_Okres= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_PRJ_Kraj= '', " & vbNewLine &
                        vbTab & vbTab & vbTab & vbTab & "Adresa_PRJ_Stat= '' " & vbNewLine &
                        vbTab & "WHERE" & vbTab & vbTab & "ID=" & ID)
                        c.ExecuteNonQuery()

                    End If
                    ' Written for both True and False and placed after the conversion statements,
                    ' so a note stored as internal has already had its rate, prices and partners
                    ' reset.
                    Database.Values.DBValue_Boolean(ID, Database.TablesForValues.DOKLADY_Prijemky, "Je_Interni") = value
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Set
    End Property

#End Region

#Region "Shared Functions"

    ''' <summary>
    '''     Add IChainedItems to DeliveryNote
    ''' </summary>
    ''' <param name="ChainedItemsWithDiffPrice">Ceny z SortedList použije pokud existuje položka zaevidovaná v indexu</param>
    Public Shared Function AddChainedItems(ByVal CSI As Session, ByVal IDVydejka As Integer, ByVal ZapsatZbozi As Boolean, Optional ByVal ChainedItemsWithDiffPrice As SortedList(Of Integer, ChainedItemPrice) = Nothing) As Boolean

        ' Becomes True as soon as one AddChainedItem call returns a positive count, that is, when
        ' it added at least one chained or text line. Results of 0 and -1 leave it unchanged, so
        ' the value reports that something was added.
        Dim HasChyba As Boolean = False

        Using c As New SQLClient.SQLCommand()
            Try
                ' A missing list is replaced by an empty one so no override prices apply; the same
                ' list instance is then passed to the call for every line.
                If ChainedItemsWithDiffPrice Is Nothing Then ChainedItemsWithDiffPrice = New SortedList(Of Integer, ChainedItemPrice)
                'Add All element IChainedItems for document
                c.CommandText = vbNewLine &
                                "  SELECT          DOKLADY_Polozky.ID " & vbNewLine &
                                "  FROM            DOKLADY_Polozky with (nolock) " & vbNewLine &
                                "  LEFT JOIN       DOKLADY_Polozky_CustomInfo with (nolock) ON DOKLADY_Polozky_CustomInfo.ID_Polozka = DOKLADY_Polozky.ID " & vbNewLine &
                                "  WHERE           DOKLADY_Polozky.ID_Prijemka=" & IDVydejka & " " & vbNewLine &
                                "              AND DOKLADY_Polozky.ID_Typ=" & DocumentItemType.Zbozi & " " & vbNewLine &
                                "              AND ISNULL(DOKLADY_Polozky_CustomInfo.AlreadyAddedChainedItems, 0) = 0 "

                ' Only lines with ID_Typ 1 that are not yet flagged AlreadyAddedChainedItems are
                ' read. The flag is set when chained items or text surcharges are created, so a
                ' repeat call skips the line.
                While c.Read()
                    ' An ID that does not parse gives -1. AddChainedItem then finds no line, keeps
                    ' its default quantity of 1 and returns 0 because no product was read.
                    Dim IDPolozka As Integer = c.Reader("ID").ToString.ToInt32(-1)
                    If AddChainedItem(CSI, IDVydejka, IDPolozka, ZapsatZbozi, ChainedItemsWithDiffPrice) > 0 Then HasChyba = True
                End While
            Catch ex As Exception
                ' An exception stops the loop, lines handled before it keep their new children,
                ' and the flag gathered so far is returned.
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Using

        Return HasChyba
    End Function

    ''' <summary>
    '''     Add IChainedItems to DeliveryNote
    ''' </summary>
    ''' <param name="IDPolozka">Main Item</param>
    ''' <param name="ChainedItemsWithDiffPrice">Ceny z SortedList použije pokud existuje položka zaevidovaná v indexu</param>
    ''' <returns>Vrací počet přidaných položek nebo -1 při chybě</returns>
    Public Shared Function AddChainedItem(ByVal CSI As Session, ByVal IDVydejka As Integer, ByVal IDPolozka As Integer, ByVal ZapsatZbozi As Boolean, Optional ByVal ChainedItemsWithDiffPrice As SortedList(Of Integer, ChainedItemPrice) = Nothing) As Integer

        ' The result is built in the function name. It is the number of chained definitions for
        ' the product plus the number of text surcharges, so 2 chained items and 3 surcharges give
        ' 5. It is not the number of rows created, because one chained product may split into
        ' several rows.
        Try
            If ChainedItemsWithDiffPrice Is Nothing Then ChainedItemsWithDiffPrice = New SortedList(Of Integer, ChainedItemPrice)

            ' The recipient is passed to CatalogItem.ChainedItems, so the set of chained items can
            ' depend on who receives the goods.
            Dim IDPrijemce As Integer = DeliveryNote.IDPrijemce(IDVydejka)
            Dim IDProdukt As Integer = -1
            Dim IDVozidlo As Integer = -1
            ' Qty starts at 1 so a line that is not found is not treated as zero quantity. It then
            ' fails the product check and returns 0 instead of -1.
            Dim Qty As Double = 1

            'Get Data
            Using Command As New SQLClient.SQLCommand
                Command.CommandText = "SELECT ID_Produkt, Mnozstvi_Vydej, ID_Vozidlo FROM DOKLADY_Polozky with (nolock) WHERE ID=" & IDPolozka
                If Command.Read Then
                    IDProdukt = Command.Reader("ID_Produkt").ToString.ToInt32(-1)
                    Qty = Command.Reader("Mnozstvi_Vydej").ToString.ToDouble()
                    IDVozidlo = Command.Reader("ID_Vozidlo").ToString.ToInt32(-1)
                End If
            End Using

            ' A zero or negative issued quantity is reported as -1, while a line without a product
            ' is skipped with 0; both return before any child line is created.
            If Qty <= 0.0R Then Return -1
            If IDProdukt < 1 Then Return 0

            If CatalogItem.HasChainedItems(IDProdukt, False) Then
                Dim ChainedItems As SortedList(Of Integer, ChainedItem) = CatalogItem.ChainedItems(IDProdukt, False, IDPrijemce, False)

                ' Every chained definition is counted in the result, but only the Produkt and
                ' Sluzba types create lines, and any other type is passed over.
                For Each ChainedItem As ChainedItem In ChainedItems.Values
                    Select Case ChainedItem.IDTyp
                        ' The chained product's catalog ID is resolved under the supplier of the
                        ' parent product, so both goods come from the same supplier.
                        Case NSCore.Catalogs.Products.TypKarty.Produkt : Dim IDDodavatel As Integer = CatalogItemProduct.IDDodavatel(IDProdukt)

                            'Add childitem
                            Dim IDItemProduct As Integer = CatalogItemProduct.GetID(ChainedItem.IDProdukt, IDDodavatel, True)
                            ' The requested quantity is the parent quantity times the chained
                            ' quantity, so 2 parents with Mnozstvi 1.5 ask for 3 units. The
                            ' splitter spreads these over stock cards of the session's warehouse
                            ' and keeps any unavailable quantity as a part.
                            Dim AutoSplitter As New AutoSplitter(IDItemProduct, CSI.IDSklad, Qty * ChainedItem.Mnozstvi, AutoSplitter.NotAvailableBehaviaor.IncludeNotAvailableQty, False)
                            Dim IDUnit As Integer = CatalogItem.IDUnitBase(ChainedItem.IDProdukt)

                            ' An entry keyed by the chained product ID replaces the catalog price
                            ' Cena with its CustomerPrice, used for both price arguments of each
                            ' split row; RetailPrice plays no part for goods.
                            If ChainedItemsWithDiffPrice.ContainsKey(ChainedItem.IDProdukt) Then
                                For Each Item As AutoSplitterItem In AutoSplitter.SplittedItems
                                    DeliveryNoteItem.CreateItem(CSI, IDVydejka, Item.IDProdukt, Item.IDSkladKarta, IDUnit, Item.QtySplitted, "", 0,
                                                                ChainedItemsWithDiffPrice(ChainedItem.IDProdukt).CustomerPrice, ChainedItemsWithDiffPrice(ChainedItem.IDProdukt).CustomerPrice, -1, 0, False, -1, ZapsatZbozi, -1, -1, -1, -1, IDPolozka, False, -1, -1, -1, -1, -1, IDVozidlo, False)
                                    ' The parent is flagged inside the loop, so in this branch it
                                    ' is flagged only when the splitter produced at least one
                                    ' part.
                                    InvoiceItem.AlreadyAddedChainedItems(IDPolozka) = True
                                Next
                            Else
                                For Each Item As AutoSplitterItem In AutoSplitter.SplittedItems
                                    DeliveryNoteItem.CreateItem(CSI, IDVydejka, Item.IDProdukt, Item.IDSkladKarta, IDUnit, Item.QtySplitted, "", 0,
                                                                ChainedItem.Cena, ChainedItem.Cena, -1, 0, False, -1, ZapsatZbozi, -1, -1, -1, -1, IDPolozka, False, -1, -1, -1, -1, -1, IDVozidlo, False)
                                    InvoiceItem.AlreadyAddedChainedItems(IDPolozka) = True
                                Next
                            End If

                        ' Services are not split, so one line is created with the multiplied
                        ' quantity. With an override entry, True is passed together with
                        ' RetailPrice and CustomerPrice; otherwise False is passed with zero
                        ' prices.
                        Case NSCore.Catalogs.Products.TypKarty.Sluzba : If ChainedItemsWithDiffPrice.ContainsKey(ChainedItem.IDProdukt) Then
                                DeliveryNoteItem.CreateItemService(IDVydejka, ChainedItem.IDProdukt, IDPolozka, Qty * ChainedItem.Mnozstvi, False, True, ChainedItemsWithDiffPrice(ChainedItem.IDProdukt).RetailPrice, ChainedItemsWithDiffPrice(ChainedItem.IDProdukt).CustomerPrice, -1, 0, -1, -1)
                            Else
                                DeliveryNoteItem.CreateItemService(IDVydejka, ChainedItem.IDProdukt, IDPolozka, Qty * ChainedItem.Mnozstvi, False, False, 0, 0, -1, 0, -1, -1)
                            End If
                            InvoiceItem.AlreadyAddedChainedItems(IDPolozka) = True
                    End Select
                Next

                ' Assigned rather than added, so the count of chained definitions is the starting
                ' value and the text surcharges are added on top of it below.
                AddChainedItem = ChainedItems.Count
            End If

            '----------------------------
            'Přidání textových příplatků
            '----------------------------
            Dim Textovy As List(Of PriplatekTextovy) = CatalogItemProduct.PriplatkyTextove(IDProdukt)
            ' Text surcharges are added whether or not the product has chained items. Each one
            ' takes the parent quantity and its own price and is linked to both the parent line
            ' and the parent product.
            If (Textovy.Count > 0) Then
                AddChainedItem = AddChainedItem + Textovy.Count
                For Each TextovaPoloka As PriplatekTextovy In Textovy
                    DeliveryNoteItem.CreateItemOutText(IDVydejka, TextovaPoloka.Nazev, Qty, TextovaPoloka.Cena, False, IDPolozka, IDProdukt, -1, -1, -1)
                Next
                ' One flag write covers all the surcharges of this line.
                InvoiceItem.AlreadyAddedChainedItems(IDPolozka) = True
            End If

        Catch ex As Exception : Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ' Any exception yields -1, even when some child lines were already created before it
            ' was thrown.
            Return -1
        End Try

    End Function

    ''' <summary>
    '''     Import basic informations - ODB
    ''' </summary>
    ''' <param name="ID">ID of Document</param>
    Public Shared Sub ImportInfoOdberatel(ByVal ID As Integer, ByVal IDOdberatel As Integer)
        Using c As New SQLClient.SQLCommand()
            c.CommandTimeout = 10
            Try
                ' Partner data is fetched with the system currency. Each value is passed through
                ' CorrectSQLString with its own length argument before it is embedded in the
                ' UPDATE.
                Dim BaseData As Partners.Partner.PartnerData = Partners.Partner.PartnerInfo(IDOdberatel, Config.Configuration(Of Config.Global.Currencies.Currency).O.SystemCurrrency)
                ' Overwrites the customer snapshot columns of this note, including ICDPH from
                ' nums_DIC2, so a repeat call refreshes them from the current partner record.
                c.CommandText = vbNewLine &
                                "UPDATE     DOKLADY_Prijemky " & vbNewLine &
                                "SET        " & vbNewLine &
                                "Adresa_ODB_Nazev='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.NazevFirmy, 120) & "', " & vbNewLine &
                                "Adresa_ODB_Ulice='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adresa_Ulice, 100) & "', " & vbNewLine &
                                "Adresa_ODB_Mesto='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adresa_Mesto, 140) & "', " & vbNewLine &
                                "Adresa_ODB_PSC='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adesa_PSC, 10) & "', " & vbNewLine &
                                "Adresa_ODB_Okres='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adresa_Okres, 50) & "', " & vbNewLine &
                                "Adresa_ODB_Kraj='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adresa_Kraj, 30) & "', " & vbNewLine &
                                "Adresa_ODB_Stat='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adresa_Stat, 50) & "', " & vbNewLine &
                                "Adresa_ODB_ICO='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.nums_ICO, 20) & "', " & vbNewLine &
                                "Adresa_ODB_DIC='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.nums_DIC, 20) & "', " & vbNewLine &
                                "Adresa_ODB_ICDPH='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.nums_DIC2, 20) & "', " & vbNewLine &
                                "ODB_Telefon='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.kontakt_Telefon, 30) & "', " & vbNewLine &
                                "ODB_Fax='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.kontakt_Fax, 30) & "', " & vbNewLine &
                                "ODB_Mobil='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.kontakt_Mobil, 30) & "', " & vbNewLine &
                                "ODB_Email='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.kontakt_Email, 60) & "', " & vbNewLine &
                                "ODB_Www='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.kontakt_Www, 50) & "' " & vbNewLine &
                                "FROM       DOKLADY_Prijemky " & vbNewLine &
                                "WHERE      ID=" & ID
                ' A failure is logged only, and the caller is not told that the snapshot was not
                ' written.
                c.ExecuteNonQuery(5)
            Catch ex As Exception : Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Using
    End Sub

    ''' <summary>
    '''     Import basic informations - PRJ
    ''' </summary>
    ''' <param name="ID">ID of Document</param>
    Public Shared Sub ImportInfoPrijemce(ByVal ID As Integer, ByVal IDPrijemce As Integer)
        Using c As New SQLClient.SQLCommand()
            c.CommandTimeout = 10
            Try
                ' Same pattern as ImportInfoOdberatel but for the PRJ columns, and no ICDPH column
                ' is written here.
                Dim BaseData As Partners.Partner.PartnerData = Partners.Partner.PartnerInfo(IDPrijemce, Config.Configuration(Of Config.Global.Currencies.Currency).O.SystemCurrrency)
                c.CommandText = vbNewLine &
                                "UPDATE     DOKLADY_Prijemky " & vbNewLine &
                                "SET        " & vbNewLine &
                                "Adresa_PRJ_Nazev='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.NazevFirmy, 120) & "', " & vbNewLine &
                                "Adresa_PRJ_Ulice='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adresa_Ulice, 100) & "', " & vbNewLine &
                                "Adresa_PRJ_Mesto='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adresa_Mesto, 140) & "', " & vbNewLine &
                                "Adresa_PRJ_PSC='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adesa_PSC, 10) & "', " & vbNewLine &
                                "Adresa_PRJ_Okres='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adresa_Okres, 50) & "', " & vbNewLine &
                                "Adresa_PRJ_Kraj='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adresa_Kraj, 30) & "', " & vbNewLine &
                                "Adresa_PRJ_Stat='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.Adresa_Stat, 50) & "', " & vbNewLine &
                                "Adresa_PRJ_ICO='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.nums_ICO, 20) & "', " & vbNewLine &
                                "Adresa_PRJ_DIC='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.nums_DIC, 20) & "', " & vbNewLine &
                                "PRJ_Telefon='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.kontakt_Telefon, 30) & "', " & vbNewLine &
                                "PRJ_Fax='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.kontakt_Fax, 30) & "', " & vbNewLine &
                                "PRJ_Mobil='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.kontakt_Mobil, 30) & "', " & vbNewLine &
                                "PRJ_Email='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.kontakt_Email, 60) & "', " & vbNewLine &
                                "PRJ_Www='" & SQLClient.Utils.Strings.CorrectSQLString(BaseData.kontakt_Www, 50) & "' " & vbNewLine &
                                "FROM       DOKLADY_Prijemky " & vbNewLine &
                                "WHERE      ID=" & ID
                c.ExecuteNonQuery(5)
            Catch ex As Exception : Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Using
    End Sub

    ''' <summary>
    '''     Create new DeliveryNote document
    ''' </summary>
    Public Shared Function Create(ByVal CSI As Session, ByVal IDOdberatel As Integer, ByVal IDPrijemce As Integer, ByVal IDDruhVydeje As DruhVydeje, ByVal IDSklad As Integer, ByVal Prevod As Boolean, ByVal IDObjednavka As Integer, ByVal Opt As CreateOptions) As Integer
        ' Uses no explicit transport (-1) and the current time as the dispatch date, so the main
        ' Create looks the transport up from the partner.
        Return Create(CSI, IDOdberatel, IDPrijemce, -1, DateTime.Now, IDDruhVydeje, IDSklad, Prevod, IDObjednavka, Opt)
    End Function

    Public Shared Function Create(ByVal CSI As Session, ByVal IDOdberatel As Integer, ByVal IDPrijemce As Integer, ByVal IDDoprava As Integer, ByVal DorucitKdy As Date, ByVal IDDruhVydeje As DruhVydeje, ByVal IDSklad As Integer, ByVal Prevod As Boolean, ByVal IDObjednavka As Integer, ByVal Opt As CreateOptions) As Integer
        ' Passes -1 as the branch ID, which ends up in ID_Doprava_Poddoprava.
        Return Create(CSI, IDOdberatel, IDPrijemce, IDDoprava, -1, DorucitKdy, IDDruhVydeje, IDSklad, Prevod, IDObjednavka, Opt)
    End Function

    Public Shared Function Create(ByVal CSI As Session, ByVal IDOdberatel As Integer, ByVal IDPrijemce As Integer, ByVal IDDoprava As Integer, ByVal IDZasilkovnaBranch As Integer, ByVal DorucitKdy As Date, ByVal IDDruhVydeje As DruhVydeje, ByVal IDSklad As Integer, ByVal Prevod As Boolean, ByVal IDObjednavka As Integer, ByVal Opt As CreateOptions) As Integer
        ' The branch argument fills the IDDopravaPoddoprava parameter of the main overload. The
        ' note text is empty so Opt.Description is used, and the order kind is Bezna.
        Return Create(CSI, IDOdberatel, IDPrijemce, IDDoprava, IDZasilkovnaBranch, DorucitKdy, IDDruhVydeje, IDSklad, Prevod, "", IDObjednavka, Customer.DruhObjednavky.Bezna, Opt)
    End Function

    Public Shared Function Create(ByVal CSI As Session, ByVal IDOdberatel As Integer, ByVal IDPrijemce As Integer, ByVal IDDoprava As Integer, ByVal IDDopravaPoddoprava As Integer, ByVal DorucitKdy As Date, ByVal IDDruhVydeje As DruhVydeje, ByVal IDSklad As Integer, ByVal Prevod As Boolean, ByVal Poznamka As String, ByVal IDObjednavka As Integer, ByVal IDDruhObjednavky As Customer.DruhObjednavky, ByVal Opt As CreateOptions) As Integer

        Using c As New SQLClient.SQLCommand()
            c.CommandTimeout = 10
            Try
                'Načtení další správné série dle odběratele, středisko a typu dokladu
                Dim Cislo As Serie = Series.GetFinal(CSI, SeriesDocuments.SD_Vydejka, IDOdberatel)
                ' Returns before any row is inserted when no valid number can be issued for this
                ' customer and document type.
                If Cislo.Valid = False Then Return -1
                'Zavedení řádku do tabulky
                Dim ID As Integer = CType(Database.Table.AddRow("DOKLADY_Prijemky"), Integer)
                Dim IDMena As Integer = Partners.Partner.IDCurrency(IDOdberatel)
                ' Sell rate of the customer's currency for the DeliveryNoteIssued purpose.
                Dim Kurz As Double = Culture.ExRates.ExchangeRate.GetExRate(NSCore.Culture.ExRates.ExRatePurposes.DeliveryNoteIssued, IDMena, IDOdberatel).exRateSell
                '  Nastavení hodnot - ZÁHLAVÍ
                If Config.Configuration(Of Config.Global.Localization.CountryOptions).O.DocumentsCountryModel = NSCore.Culture.CountryModels.SvkCzk Then
                    ' Under the SvkCzk country model, a note with an origin invoice takes that
                    ' invoice's foreign currency and rate instead of the customer's.
                    If Opt.IDOriginDocument > 0 Then
                        IDMena = Invoice.IDMenaCizi(Opt.IDOriginDocument)
                        Kurz = Invoice.Kurz(Opt.IDOriginDocument)
                    End If
                End If
                ' Only the -1 value triggers the lookup. The customer's recipient valid now is
                ' used, and the customer itself when none is found.
                If IDPrijemce = -1 Then
                    IDPrijemce = Partners.Customers.Customer.IDPrijemce(IDOdberatel, DateTime.Now)
                    If IDPrijemce = -1 Then IDPrijemce = IDOdberatel
                End If
                ' Transport is looked up for the recipient when its ID is positive, otherwise for
                ' the customer, and only when -1 was passed.
                If IDDoprava = -1 Then IDDoprava = Partners.Customers.Customer.IDTransportService(If(IDPrijemce > 0, IDPrijemce, IDOdberatel), DateTime.Now)
                ' ID_Typ is 2 for a normal note and 4 for a transfer, with Je_Interni 0 or 1 to
                ' match. The customer goes into ID_Dodavatel and the recipient into both
                ' ID_Objednatel and ID_Prijemce. The payment method falls back to the customer's
                ' default when Opt leaves it _NA, and Poznamka falls back to Opt.Description when
                ' it is empty.
                c.CommandText = ("UPDATE      DOKLADY_Prijemky SET " &
                                "        ID_Typ=" & If(Prevod = False, 2, 4) & " , " &
                                "Je_Interni=" & If(Prevod = False, 0, 1) & " , " &
                                "Cislo='" & Cislo.Number & "' , " &
                                "ID_OdeslaniZpusob=" & IDDruhObjednavky & ", " &
                                "ID_Doklad=" & -1 & " , " &
                                "ID_DruhPrijmu=" & -1 & " , " &
                                "ID_DruhVydeje=" & IDDruhVydeje & " , " &
                                "ID_Sklad=" & IDSklad & " , " &
                                "ID_Doprava=" & IDDoprava & " , " &
                                "ID_Doprava_Poddoprava=" & IDDopravaPoddoprava & " , " &
                                "ID_Stredisko=" & CSI.IDStredisko & " , " &
                                "ID_Dodavatel=" & IDOdberatel & " , " &
                                "ID_Objednatel=" & IDPrijemce & " , " &
                                "ID_Prijemce=" & IDPrijemce & " , " &
                                "ID_Mena=" & Culture.Currency.Info.ID & " , " &
                                "ID_Mena_Cizi=" & IDMena & " , " &
                                "Kurz=" & SQLClient.Utils.Numeric.ToSQLFormat(Kurz) & " , " &
                                "Datum=GetDate(), " &
                                "ID_Uzivatel=" & Session.Info.User.ID & " , " &
                                "ID_FormaUhrady=" & If(Opt.IDPaymentMethod = Payments.PaymentMethods._NA, Partners.Customers.Customer.PaymentType(IDOdberatel), CType(Opt.IDPaymentMethod, Payments.PaymentTypes)) & " , " &
                                "Datum_Expedice=" & c.AddParameter("@DorucitKdy", SqlDbType.DateTime, DorucitKdy) & " , " &
                                "Poznamka='" & SQLClient.Utils.Strings.CorrectSQLString(If(Poznamka.Length > 0, Poznamka, Opt.Description), 300) & "' , " &
                                "ID_Objednavka=" & IDObjednavka & "  " &
                                "FROM       DOKLADY_Prijemky " &
                                "WHERE ID=" & ID)
                c.ExecuteNonQuery(5)
                ' Transfers keep their address snapshots empty. Normal notes copy both partners,
                ' with the recipient falling back to the customer when its ID is not positive.
                If Prevod = False Then
                    ImportInfoOdberatel(ID, IDOdberatel)
                    ImportInfoPrijemce(ID, If(IDPrijemce > 0, IDPrijemce, IDOdberatel))
                End If
                Return ID
            Catch ex As Exception : Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                ' A Nothing Opt, like any other exception here, is logged and gives -1.
                Return -1
            End Try
        End Using
    End Function

#End Region

    ''' <summary>
    ''' The defaults mean no origin document, the customer's own payment method and no description,
    ''' and Create uses all three values.
    ''' </summary>
    Public Class CreateOptions
        Public Property IDOriginDocument As Integer = -1
        Public Property IDPaymentMethod As Payments.PaymentMethods = Payments.PaymentMethods._NA
        Public Property Description As String = ""
    End Class

    ''' <summary>
    ''' Keyed by chained product ID in the lists passed to AddChainedItem. CustomerPrice is used for
    ''' both goods and services, while RetailPrice is used only for services.
    ''' </summary>
    Public Class ChainedItemPrice
        Public Property RetailPrice As Double = 0                           'Doporučená prodejní cena
        Public Property CustomerPrice As Double = 0                         'Smluvní cena     
    End Class

End Class
End Namespace
