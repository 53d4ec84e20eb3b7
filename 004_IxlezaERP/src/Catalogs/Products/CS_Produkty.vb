' Reads product catalog and warehouse data from the database: product names with an optional
' sortiment prefix, GTU code assignments per product, the prioritized product of each product
' group with its stock quantity, and warehouse stock card IDs and balances. Each member builds SQL
' text with the IDs written into it, runs it through an Ixleza.ElvaLia SQLCommand inside a Using
' block, and reads back a scalar or rows. Many members catch exceptions, log them through
' Errors.Logger with the current method, and return a default such as -1, 0.0, or an empty object
' or list. No state is kept between calls. The stock card balance members are built from the
' single-value lookups GetID, MJSkladem and MJRezervace.
Imports Ixleza.ElvaLia

Namespace Catalogs.Products

Public Class Names
    ''' <summary>
    ''' Shortcut overload that always asks for the name with the sortiment prefix.
    ''' </summary>
    Public Shared ReadOnly Property Nazev(IDNazev As Integer) As String
        Get
            Return Nazev(IDNazev, True)
        End Get
    End Property
    ''' <summary>
    ''' Returns the Nazev of the SKLAD_CIS_Nazvy row with the given ID, as a single scalar string.
    ''' </summary>
    Public Shared ReadOnly Property Nazev(IDNazev As Integer, ZobrazitSortiment As Boolean) As String
        Get

            Dim GetName As String = ""

            ' With the prefix, a row whose ID_Sortiment is above 0 gives "sortiment\name". For
            ' example, sortiment "A" and name "B" give "A\B". If no sortiment row matches, isnull
            ' makes the result "\B". An ID_Sortiment of 0 or less gives the fixed "<žádný
            ' sortiment>\" prefix instead.
            Select Case ZobrazitSortiment
                Case True
                    GetName = "SELECT " &
                              "           CASE WHEN SKLAD_CIS_Nazvy.ID_Sortiment > 0 " &
                              "                      THEN isnull(SKLAD_CIS_Sortimenty.Nazev,'') + '\' + SKLAD_CIS_Nazvy.Nazev " &
                              "                      ELSE '<žádný sortiment>\' + SKLAD_CIS_Nazvy.Nazev " &
                              "           END as Nazev " &
                              "FROM " &
                              "           SKLAD_CIS_Nazvy  with (nolock) " &
                              "                     LEFT JOIN " &
                              "                 SKLAD_CIS_Sortimenty with (nolock) ON SKLAD_CIS_Nazvy.ID_Sortiment=SKLAD_CIS_Sortimenty.ID " &
                              "WHERE " &
                              "         SKLAD_CIS_Nazvy.ID =" & IDNazev
                ' Without the prefix, only the plain Nazev column is selected, with no join.
                Case False
                    GetName = "SELECT " &
                              "        SKLAD_CIS_Nazvy.Nazev as Nazev " &
                              "FROM " &
                              "          SKLAD_CIS_Nazvy  with (nolock) " &
                              "      WHERE " &
                              "         SKLAD_CIS_Nazvy.ID =" & IDNazev
            End Select

            ' No exception handling here, so database errors reach the caller.
            Using SQLCommand As New Ixleza.ElvaLia.SQLClient.SQLCommand(GetName)
                Return SQLCommand.ScalarString
            End Using


        End Get
    End Property


 End Class

End Namespace

Namespace Catalogs.Products.PL_SpecialCodes
    Public Class GTUCodes
        ''' <summary>
        ''' Result holder for one GTU code. The defaults (ID -1 and empty strings) are also what
        ''' callers get when nothing is found or the lookup fails.
        ''' </summary>
        Public Class GTUInfo
            Public Property ID As Integer = -1
            Public Property GTUCode As String = ""
            Public Property Description As String = ""
        End Class
        ''' <summary>
        ''' The argument is a product ID (ID_SkladProdukty), not a GTU code ID. The join goes from
        ''' the product's custom info row to CS_PL_GTUCodes through the GTUCode column, which holds
        ''' the GTU code's ID.
        ''' </summary>
        Public Shared ReadOnly Property GetGTUCode(ID As Integer) As GTUInfo
            Get
                Dim RetVal As New GTUInfo
                Try

                    Using SQLCommand As New Ixleza.ElvaLia.SQLClient.SQLCommand()


                        SQLCommand.CommandText = "SELECT CS_PL_GTUCodes.ID,CS_PL_GTUCodes.GTUCode,CS_PL_GTUCodes.Description FROM SKLAD_Produkty_CustomInfo with (nolock) 
									  JOIN CS_PL_GTUCodes with (nolock) ON SKLAD_Produkty_CustomInfo.GTUCode=CS_PL_GTUCodes.ID
									  WHERE ID_SkladProdukty=" & ID
                        ' Only the first row is read. If the product has no custom info row or no
                        ' matching code, RetVal keeps its defaults.
                        If SQLCommand.Read Then
                            RetVal.ID = SQLCommand.Reader("ID",-1).ToString.ToInt32()
                            RetVal.GTUCode = SQLCommand.Reader("GTUCode", "").ToString.Trim()
                            RetVal.Description = SQLCommand.Reader("Description", "").ToString.Trim()
                        End If

                    End Using
                    Return RetVal
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                    ' On error the caller gets a fresh default GTUInfo, not a partly filled
                    ' RetVal.
                    Return New GTUInfo
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Write-only upsert: the assigned value is the GTU code ID to store for product ID.
        ''' </summary>
        Public Shared WriteOnly Property SetGTUCode(ID As Integer) As Integer
            Set(value As Integer)
                Try

                    Using SQLCommand As New Ixleza.ElvaLia.SQLClient.SQLCommand()

                        ' Updates the existing custom info row for the product. Otherwise it
                        ' inserts one whose ID is the current maximum ID plus 1, with 1 used for
                        ' an empty table (ISNULL(MAX(ID), 0) + 1).
                        SQLCommand.CommandText = "
 IF EXISTS(select ID from SKLAD_Produkty_CustomInfo with(nolock) where ID_SkladProdukty = " & ID & ") 
     BEGIN 
         UPDATE SKLAD_Produkty_CustomInfo SET GTUCode = " & value & " WHERE ID_SkladProdukty = " & ID & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO SKLAD_Produkty_CustomInfo(ID, ID_SkladProdukty, GTUCode) VALUES ((SELECT ISNULL(MAX(ID), 0) FROM SKLAD_Produkty_CustomInfo)+1, " & ID & ", " & value & ") 
     END "

                        ' Any failure is logged and swallowed, so the caller gets no sign that the
                        ' value was not stored.
                        SQLCommand.ExecuteNonQuery(5)

                    End Using

                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())

                End Try
            End Set
        End Property
        ''' <summary>
        ''' Refills the caller's list so that each GTU code text maps to its ID. The ByRef list must
        ''' already exist, because it is cleared rather than replaced.
        ''' </summary>
        Public Shared Sub LoadGTUCodes(ByRef GTUList As SortedList(Of String, Integer))
            Using SQLCommand As New Ixleza.ElvaLia.SQLClient.SQLCommand
                Try
                    ' Cleared before the query runs, so if an error occurs the list holds only the
                    ' rows read up to that point.
                    GTUList.Clear()

                    SQLCommand.CommandText = "SELECT * FROM CS_PL_GTUCodes with (nolock)"


                    While SQLCommand.Read
                        Dim sIDGTU As String = SQLCommand.Reader("ID").ToString()

                        sIDGTU = sIDGTU.Trim()
                        Dim IDGTU As Integer

                        ' A blank ID becomes -1, which the filter below then skips.
                        If sIDGTU.Length = 0 Then
                            IDGTU = -1
                        Else
                            IDGTU = CType(sIDGTU, Integer)
                        End If

                        Dim sKod As String = SQLCommand.Reader("GTUCode").ToString()
                        ' Keys are normalised to trimmed upper case, so lookups must normalise the
                        ' same way. For example, " ab1 " is stored as "AB1".
                        sKod = sKod.ToString.ToUpper.Trim()

                        ' The first ID seen for a code wins. Later duplicates and rows with an ID
                        ' of 0 or less are ignored.
                        If Not GTUList.ContainsKey(sKod) And IDGTU > 0 Then GTUList.Add(sKod, IDGTU)

                    End While
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try

            End Using

        End Sub
    End Class
End Namespace



Namespace Catalogs.Products
''' <summary>
''' Holds a product ID, a name and a price for a text surcharge. Note that the constructor takes
''' price before name.
''' </summary>
Public Class PriplatekTextovy
    Public Property IDProdukt As Integer = -1
    Public Property Nazev As String = ""
    Public Property Cena As Double = 0.0
    Public Sub New(iIDProdukt As Integer, iCena As Double, iNazev As String)
        Me.IDProdukt = iIDProdukt
        Me.Nazev = iNazev
        Me.Cena = iCena
    End Sub
End Class
Public Class PriorizedProduct
    ''' <summary>
    ''' Results of GetPriorizedProducts, keyed and sorted by product group ID, with at most one
    ''' entry per group.
    ''' </summary>
    Public Class PriorizedProductList
        Public ReadOnly Property List As New SortedList(Of Integer, PriorizedProduct)
        Public ReadOnly Property CatalogItemIDs As List(Of Integer)
            Get
                ' Returns a new copy of the group IDs in ascending order, so changing the returned
                ' list does not touch List.
                Return New List(Of Integer)(List.Keys)
            End Get
        End Property
        ''' <summary>
        ''' Collects distinct product IDs in group order. A group with no product contributes -1
        ''' once.
        ''' </summary>
        Public ReadOnly Property ProductItemIDs As List(Of Integer)
            Get
                Dim RVList As New List(Of Integer)

                For Each item As PriorizedProduct In List.Values
                    If Not RVList.Contains(item.IDProdukt) Then RVList.Add(item.IDProdukt)
                Next

                Return RVList
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The group ID is fixed at construction and exposed read-only, because it is the key in
    ''' PriorizedProductList.
    ''' </summary>
    Private iIDSkupina As Integer = -1
    Public ReadOnly Property IDSkupina As Integer
        Get
            Return iIDSkupina
        End Get
    End Property
    Public IDProdukt As Integer = -1
    Public IDDodavatel As Integer = -1
    Public Property QTYTotal As Double = 0.00
    Public Property QTYAvailable As Double = 0.00

    Public KodSkupiny As String = ""
    Public Vyrobce As String = ""

    Public Sub New(IDSkupina As Integer)
        iIDSkupina = IDSkupina
    End Sub

    ''' <summary>
    ''' Runs the list query for one group and returns its entry. If nothing comes back, or the query
    ''' fails and returns an empty list, it returns a placeholder for that group with product and
    ''' supplier set to -1.
    ''' </summary>
    Public Shared Function GetPriorizedProduct(IDSkupina As Integer, IDSklad As Integer) As PriorizedProduct
        Dim prDct As PriorizedProductList = PriorizedProduct.GetPriorizedProducts(New List(Of Integer) From {IDSkupina}, IDSklad)
        If prDct.List.Count > 0 Then
            Return prDct.List.Values(0)
        Else
            Return New PriorizedProduct(IDSkupina) With {.IDProdukt = -1, .IDDodavatel = -1}
        End If
    End Function
    ''' <summary>
    ''' Returns the prioritized product of each requested group in one query. An empty list or a
    ''' list with no positive IDs returns an empty result without touching the database.
    ''' </summary>
    Public Shared Function GetPriorizedProducts(GroupIDs As List(Of Integer), IDSklad As Integer) As PriorizedProductList
        Dim RVList As New PriorizedProductList

        Try
            If GroupIDs.Count = 0 Then Return RVList

            Dim cmdText As String = ""
            Dim lstIDs As String = ""

            ' Keeps only positive IDs and joins them with commas. For example, {3, 0, 7} gives
            ' "3,7".
            For Each val As Integer In GroupIDs
                If val > 0 Then
                    If lstIDs.Length = 0 Then
                        lstIDs &= val
                    Else
                        lstIDs &= ("," & val)
                    End If
                End If
            Next
            If lstIDs.Length = 0 Then Return RVList

            Using SQLCommand As New Ixleza.ElvaLia.SQLClient.SQLCommand

                Dim oDR As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                ' The ID text is split into the @IDs table variable by fn_RowValuesToTable, and
                ' fn_PriorizedProducts picks the products for those groups and the warehouse.
                cmdText &= vbCrLf & "DECLARE @IDs dbo.IDsList "
                cmdText &= vbCrLf & "DECLARE @IDWarehouse int = " & IDSklad & " "
                cmdText &= vbCrLf & "INSERT INTO @IDs (id) SELECT ID FROM dbo.fn_RowValuesToTable ('" & lstIDs & "')"
                cmdText &= vbCrLf
                cmdText &= "SELECT	ID, " & vbCrLf
                cmdText &= "		ID_Dodavatel, " & vbCrLf
                cmdText &= "		ID_Skupina, " & vbCrLf
                cmdText &= "		Kod_Produktu, " & vbCrLf
                cmdText &= "		NC, " & vbCrLf
                cmdText &= "		Priorita , " & vbCrLf
                cmdText &= "		MJ_FIFO_Hlavni, " & vbCrLf
                cmdText &= "		MJ_FIFO_Ostatni, " & vbCrLf
                cmdText &= "		NazevSkladu_Hlavni," & vbCrLf
                cmdText &= "		MJ_Skladem_Dodavatel, " & vbCrLf
                cmdText &= "		SkrytPokudNeniSkladem , " & vbCrLf
                cmdText &= "		ZkratkaDodavatele " & vbCrLf
                cmdText &= "FROM   (" & vbCrLf
                cmdText &= "SELECT	Produkty.ID, " & vbCrLf
                cmdText &= "		Produkty.ID_Dodavatel, " & vbCrLf
                cmdText &= "		Produkty.ID_Parent as ID_Skupina, " & vbCrLf
                cmdText &= "		isnull(Produkty.Kod_Zbozi,'') as Kod_Produktu, " & vbCrLf
                cmdText &= "		isnull(Produkty.Cena_Nakupni,0.00) as NC, " & vbCrLf
                ' When the group's Priorita_Indiv is 1, the product's own Priorita is used;
                ' otherwise the supplier contact's JeDodavatel_Priorita is used, and 0 if both are
                ' missing.
                cmdText &= "		isnull(CASE WHEN isnull(Skupiny.Priorita_Indiv,0) = 1 THEN Produkty.Priorita ELSE SYSTEM_Kontakty.JeDodavatel_Priorita END, 0) as Priorita , " & vbCrLf
                cmdText &= "		isnull(karty.MJ_FIFO,0.0) as MJ_FIFO_Hlavni, " & vbCrLf
                cmdText &= "		isnull(kartyOstatni.MJ_FIFO,0.0) as MJ_FIFO_Ostatni, " & vbCrLf
                cmdText &= "		isnull((SELECT NameEshop FROM PROVOZOVNY_CIS_Sklady with (nolock) WHERE ID=" & IDSklad & "),'') as NazevSkladu_Hlavni," & vbCrLf
                cmdText &= "		isnull(SkladDodavatele.MJ_Skladem,0.0) as MJ_Skladem_Dodavatel, " & vbCrLf
                cmdText &= "		SYSTEM_Kontakty.JeDodavatel_SkrytKdyzNeni_Eshop as SkrytPokudNeniSkladem , " & vbCrLf
                cmdText &= "		CASE WHEN isnull(Produkty.Eshop_IndivDod,0)= 0 THEN SYSTEM_Kontakty.JeDodavatel_ZkratkaEshop ELSE Produkty.Eshop_IndivDodText END as ZkratkaDodavatele " & vbCrLf
                cmdText &= "FROM    dbo.fn_PriorizedProducts(@IDs, @IDWarehouse) PriorizedProducts " & vbCrLf
                cmdText &= "        LEFT JOIN " & vbCrLf
                ' Only level-2, non-archived products join. Rows from the function that do not
                ' match keep NULL product columns.
                cmdText &= "        (SELECT ID, ID_Parent, ID_Dodavatel,Priorita_Indiv,Priorita,Eshop_IndivDod,Eshop_IndivDodText, Kod_Zbozi, Cena_Nakupni  FROM SKLAD_Produkty with (nolock) WHERE ID_Level=2 And Archivace =0) Produkty ON Produkty.ID=PriorizedProducts.ID " & vbCrLf
                cmdText &= "		Left Join " & vbCrLf
                ' Stock in the chosen warehouse is MJ_FIFO minus MJ_Rezervace. For example, 10 in
                ' stock with 3 reserved gives 7. The next join sums the same difference over all
                ' other warehouses.
                cmdText &= "		(SELECT  ID_Produkt, isnull(MJ_FIFO,0.0) - isnull(MJ_Rezervace,0.0) as MJ_FIFO FROM SKLAD_Karty with (nolock) WHERE ID_Sklad = " & IDSklad & ") Karty ON Karty.ID_Produkt=Produkty.ID " & vbCrLf
                cmdText &= "		Left Join " & vbCrLf
                cmdText &= "		(SELECT  ID_Produkt, sum(isnull(MJ_FIFO,0.0) - isnull(MJ_Rezervace,0.0)) as MJ_FIFO FROM SKLAD_Karty with (nolock) WHERE ID_Sklad != " & IDSklad & " GROUP BY ID_Produkt) KartyOstatni ON KartyOstatni.ID_Produkt=Produkty.ID " & vbCrLf
                cmdText &= "		Left Join " & vbCrLf
                cmdText &= "		(SELECT SUM(MJ_Skladem) as MJ_Skladem ,ID_Produkt FROM SYSTEM_Kontakty_Dodavatele_StavSkladu with (nolock) GROUP BY ID_Produkt) SkladDodavatele ON SkladDodavatele.ID_Produkt=Produkty.ID " & vbCrLf
                cmdText &= "		Left Join " & vbCrLf
                cmdText &= "		SYSTEM_Kontakty with (nolock) ON SYSTEM_Kontakty.ID=Produkty.ID_Dodavatel" & vbCrLf
                cmdText &= "		Left Join " & vbCrLf
                cmdText &= "		SKLAD_Produkty Skupiny with (nolock)  ON Skupiny.ID=Produkty.ID_Parent AND Skupiny.ID_Level=1 " & vbCrLf
                cmdText &= ") DTBL		" & vbCrLf
                SQLCommand.CommandText = cmdText
                ' Of the selected columns, only ID, ID_Dodavatel, ID_Skupina and MJ_FIFO_Hlavni
                ' are read below.
                oDR = SQLCommand.ExecuteReader()

                While oDR.Read

                    ' A row with a NULL ID_Skupina is keyed under -1. When ID is NULL, the product
                    ' keeps IDProdukt -1 and zero quantities.
                    Dim newProduct As New PriorizedProduct(If(oDR("ID_Skupina") Is DBNull.Value, -1, CInt(oDR("ID_Skupina"))))
                    If oDR("ID") IsNot DBNull.Value Then
                        newProduct.IDProdukt = oDR("ID")
                        newProduct.IDDodavatel = oDR("ID_Dodavatel").ToString.Trim.ToInt32()
                        newProduct.QTYTotal = oDR("MJ_FIFO_Hlavni")
                        newProduct.QTYAvailable = oDR("MJ_FIFO_Hlavni")
                    End If
                    ' SortedList.Add throws on a key already present. A second row for the same
                    ' group therefore ends in the catch, which returns only the rows gathered so
                    ' far.
                    RVList.List.Add(newProduct.IDSkupina, newProduct)

                End While

                oDR.Close()

            End Using

            Return RVList

        Catch ex As Exception
            ' On any error the caller still gets a list, possibly partial, and never an exception.
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return RVList
        End Try
    End Function
End Class
Public Class Search

End Class
Public Class WhsCard
    ''' <summary>
    ''' Returns the stock card ID for a product in a warehouse, or -1. IDs below 1 return -1 without
    ''' a query.
    ''' </summary>
    Public Shared Function GetID(IDProdukt As Integer, IDSklad As Integer, Optional CreateIfNoExist As Boolean = False) As Integer

        If IDProdukt < 1 Or IDSklad < 1 Then Return -1

        Using SqlCmd As New Ixleza.ElvaLia.SQLClient.SQLCommand

            Try

                If CreateIfNoExist Then

                    SqlCmd.CommandTimeout = 2
                    ' Creates the card if it is missing, with the next ID (maximum plus 1), zero
                    ' limits and zero movements. The new ID is returned through the OUTPUT table
                    ' variable; if the card already exists, its ID is selected instead. Either
                    ' branch yields a single scalar.
                    SqlCmd.CommandText = " 
	IF NOT EXISTS (SELECT ID FROM SKLAD_Karty WHERE ID_Produkt=" & IDProdukt & " AND ID_Sklad=" & IDSklad & ")  
		BEGIN 
			DECLARE @NewID TABLE (ID INT) 
			 
			INSERT INTO		SKLAD_Karty (ID, ID_Sklad, ID_Produkt, Minimum_MJ, Maximum_MJ, MJ_Prijem, MJ_Vydej, Is_Archived, Is_Deleted) 
			OUTPUT			inserted.ID 
			INTO			@NewID	 
			SELECT			isnull((SELECT Max(ID) FROM SKLAD_Karty),0) + 1, " & IDSklad & ", " & IDProdukt & ", 0, 0, 0, 0, 0, 0 
			 
			SELECT TOP 1 ID FROM @NewID 
		END 
	ELSE 
		BEGIN 
			SELECT ID FROM SKLAD_Karty WHERE ID_Produkt=" & IDProdukt & " AND ID_Sklad=" & IDSklad & "
		END 
	 "

                    Dim newID As Integer = SqlCmd.ExecuteScalar(10).ToString().ToInt32()

                    ' Any result of 0 or less, including a failed conversion, is reported as -1.
                    If newID > 0 Then Return newID Else Return -1

                Else

                    ' Read-only lookup: a missing card is reported as -1 and is not created.
                    SqlCmd.CommandText = "SELECT		ID " &
                                    "from SKLAD_Karty " &
                                    "WHERE		ID_Produkt=" & IDProdukt & " " &
                                    "AND 			ID_Sklad=" & IDSklad

                    Dim LoadedID As Integer = SqlCmd.ExecuteScalar(10).ToString().ToInt32()

                    If LoadedID > 0 Then Return LoadedID Else Return -1

                End If


            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return -1
            End Try

        End Using

    End Function
    ''' <summary>
    ''' Product ID of a stock card, with -1 when the card is not found or the query fails.
    ''' </summary>
    Public Shared ReadOnly Property IDProdukt(ID As Integer) As Integer
        Get
            Using SQLCommand As New Ixleza.ElvaLia.SQLClient.SQLCommand

                SQLCommand.CommandText = "SELECT ID_Produkt FROM SKLAD_Karty with (nolock) WHERE ID=" & ID

                Try
                    Return SQLCommand.ScalarInt32(-1)
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                    Return -1
                End Try
            End Using
        End Get
    End Property

    ''' <summary>
    ''' Warehouse ID of a stock card. There is no exception handling here, unlike in the
    ''' neighbouring lookups, so errors reach the caller.
    ''' </summary>
    Public Shared ReadOnly Property IDSklad(ID As Integer) As Integer
        Get
            Using SQLCommand As New Ixleza.ElvaLia.SQLClient.SQLCommand

                SQLCommand.CommandText = "SELECT ID_Sklad FROM SKLAD_Karty with (nolock) WHERE ID=" & ID

                Return SQLCommand.ScalarInt32(-1)

            End Using
        End Get
    End Property
    ''' <summary>
    ''' Returns the raw MJ_FIFO of the card, before reservations are subtracted. Errors give 0.0.
    ''' </summary>
    Public Shared ReadOnly Property MJSkladem(ID As Integer) As Double

        Get

            Using SQLCommand As New Ixleza.ElvaLia.SQLClient.SQLCommand

                Try
                    SQLCommand.CommandText = "SELECT MJ_FIFO FROM SKLAD_Karty with (nolock) WHERE ID=" & ID
                    Return SQLCommand.ScalarDouble
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                    Return 0.0
                End Try


            End Using

        End Get

    End Property
    Public Shared ReadOnly Property MJRezervace(IDSkladKarta As Integer) As Double
        Get
            Try
                Using sqlCmd As New Ixleza.ElvaLia.SQLClient.SQLCommand
                    ' isnull turns a NULL reservation into 0.0.
                    sqlCmd.CommandText = "
	SELECT		isnull(MJ_Rezervace,0.0) as MJ_Rezervace 
	FROM		SKLAD_Karty			with (nolock) 
	WHERE		ID=" & IDSkladKarta & "  
               "
                    Return sqlCmd.ScalarDouble
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return 0.00
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Balance of one card as three values: stock, reserved, and available, where available is
    ''' stock minus reserved. For example, 12 in stock with 5 reserved gives 7 available.
    ''' </summary>
    Public Shared ReadOnly Property MJZustatek(ID As Integer) As ZustatekSkladoveKarty
        Get

            Dim IDProdukt As Integer
            IDProdukt = Products.WhsCard.IDProdukt(ID)
            Dim RetVal As ZustatekSkladoveKarty
            RetVal.MJSkladem = Products.WhsCard.MJSkladem(ID)
            RetVal.MJRezervace = WhsCard.MJRezervace(ID)
            RetVal.MJDispozice = RetVal.MJSkladem - RetVal.MJRezervace

            Return RetVal
        End Get
    End Property
    ''' <summary>
    ''' Looks up the card without creating it. If the product has no card in that warehouse, or
    ''' either ID is below 1, all three values are 0.0.
    ''' </summary>
    Public Shared ReadOnly Property MJZustatek(IDProdukt As Integer, IDSklad As Integer) As ZustatekSkladoveKarty
        Get

            Dim IDSkladKarta As Integer
            Dim RetVal As ZustatekSkladoveKarty

            IDSkladKarta = GetID(IDProdukt, IDSklad)

            If IDSkladKarta > 0 Then

                RetVal.MJSkladem = Products.WhsCard.MJSkladem(IDSkladKarta)
                RetVal.MJRezervace = Products.WhsCard.MJRezervace(IDSkladKarta)
                RetVal.MJDispozice = RetVal.MJSkladem - RetVal.MJRezervace

            Else

                RetVal.MJSkladem = 0.0
                RetVal.MJRezervace = 0.0
                RetVal.MJDispozice = 0.0

            End If

            Return RetVal

        End Get
    End Property
End Class ' funkce vztahující se ke skladovým kartám
End Namespace ' Ixleza.ERP.Catalogs.Products
