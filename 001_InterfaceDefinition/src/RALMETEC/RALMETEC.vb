' Holds one catalog item's stock quantities, keyed by stock ID in Sklady, plus a separate supplier
' quantity. From these it derives in-stock flags, sortable availability keys, totals and display
' strings, choosing which IDs count from the Items, ItemsNormal or ItemsDistributive lists of a
' StockViewSetting. Lookups of IDs missing from Sklady throw inside SortedList and are caught, so
' a missing ID adds nothing and counts as zero. The display variants replace DefaultIndividual
' with the global view type, then cap the quantity at 10 or 5 and prefix ">". CatalogItemDetail
' bundles the item's identifiers and basket count with one of these stock objects and a price.
Imports System.Xml.Serialization
Imports Ixleza.ERP.Ecommerce
Imports System.Data.SqlClient

Namespace RALMETEC
#Region "Interface01"
    <Serializable>
    Public Class CatalogItemStockStates
        Public Sklad_Hlavni_ID As Integer = -1
        Public Sklad_Hlavni_Dispozice As Double = 0
        Public Sklad_Hlavni_Nazev As String = String.Empty
        Public Sklad_Dodavatel_Dispozice As Double = 0
        ''' <summary>
        ''' Quantity per stock ID that every query below reads; IDs absent here are treated as zero
        ''' rather than as an error.
        ''' </summary>
        Public Sklady As New SortedList(Of Integer, Double)
        Public SkladyDS As New SortedList(Of Integer, Double)
        Public SkladyDSB As New SortedList(Of String, Double)
        Public QtyMain As Double = 0
        Public QtyOther As Double = 0
        Public QtySupplier As Double = 0
        ''' <summary>
        ''' Builds new SortedLists and re-adds each entry, so changing the clone's lists leaves this
        ''' instance untouched; Add cannot collide because the target lists start empty and the
        ''' source keys are unique.
        ''' </summary>
        Public Function Clone() As CatalogItemStockStates
            Dim c As New CatalogItemStockStates
            c.Sklad_Hlavni_ID = Me.Sklad_Hlavni_ID
            c.Sklad_Hlavni_Dispozice = Me.Sklad_Hlavni_Dispozice
            c.Sklad_Hlavni_Nazev = Me.Sklad_Hlavni_Nazev
            c.Sklad_Dodavatel_Dispozice = Me.Sklad_Dodavatel_Dispozice
            For Each k As Integer In Me.Sklady.Keys
                c.Sklady.Add(k, Me.Sklady(k))
            Next
            For Each k As Integer In Me.SkladyDS.Keys
                c.SkladyDS.Add(k, Me.SkladyDS(k))
            Next
            For Each k As String In Me.SkladyDSB.Keys
                c.SkladyDSB.Add(k, Me.SkladyDSB(k))
            Next
            Return c
        End Function
        ''' <summary>
        ''' Sums the quantities of the stocks listed in ss.Items. When WithDistributorStock is
        ''' False, Distributive items are skipped and the supplier quantity is ignored. Example:
        ''' Sklady {1:0, 2:4} with item 2 Distributive gives 0, so False without distributor stock;
        ''' with it the sum is 4, so True.
        ''' </summary>
        Default Public ReadOnly Property IsOnStock(ss As StockViewSetting, WithDistributorStock As Boolean) As Boolean
            Get
                Dim qtySklady As Decimal = 0
                If Me.Sklady.Count > 0 Then
                    For Each ssi As StockItem In ss.Items
                        If WithDistributorStock = True Then
                            Try
                                ' An ID in the settings but not in Sklady throws here and is
                                ' swallowed, adding nothing.
                                qtySklady += Me.Sklady(ssi.ID)
                            Catch ex As Exception
                            End Try
                        Else
                            If ssi.Distributive = False Then
                                Try
                                    qtySklady += Me.Sklady(ssi.ID)
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    Next
                End If
                If WithDistributorStock Then
                    Return (qtySklady + Me.Sklad_Dodavatel_Dispozice > 0)
                Else
                    Return qtySklady > 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Unlike the overload above, this ignores any view settings and sums every entry of
        ''' Sklady; the supplier quantity is added only when WithDistributorStock is True.
        ''' </summary>
        Default Public ReadOnly Property IsOnStock(WithDistributorStock As Boolean) As Boolean
            Get
                Dim qtySklady As Decimal = 0
                For Each q As Double In Me.Sklady.Values
                    qtySklady += q
                Next
                If WithDistributorStock Then
                    Return (qtySklady + Me.Sklad_Dodavatel_Dispozice > 0)
                Else
                    Return qtySklady > 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns three characters, each "0" when that group has stock and "1" otherwise: the
        ''' user's own stock, the other stocks in ss.Items, then the supplier. Sorting by this
        ''' string ascending puts items available in the user's stock first. Example: own 3, others
        ''' 0, supplier 5 gives "010".
        ''' </summary>
        Public ReadOnly Property OnStockSortValue(ss As StockViewSetting, userStockID As Integer) As String
            Get
                Dim SortHlavniSklad As String = "1"
                Dim SortDodavatelskySklad As Double = 0
                Dim qtyOstatniSklady As Decimal = 0
                If Me.Sklady.Count > 0 Then
                    For Each ssi As StockItem In ss.Items
                        ' The user's stock only yields "0" if its ID also appears in ss.Items;
                        ' otherwise the first character stays "1".
                        If userStockID = ssi.ID Then
                            Try
                                SortHlavniSklad = IIf(Me.Sklady(ssi.ID) > 0, "0", "1")
                            Catch ex As Exception
                                SortHlavniSklad = "1"
                            End Try
                        Else
                            Try
                                qtyOstatniSklady += Me.Sklady(ssi.ID)
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                End If
                Return SortHlavniSklad & IIf(qtyOstatniSklady > 0, "0", "1") & IIf(Sklad_Dodavatel_Dispozice > 0, "0", "1")
            End Get
        End Property
        ''' <summary>
        ''' Same idea as OnStockSortValue but with four characters, splitting the other stocks into
        ''' non-Distributive and Distributive groups before the supplier. Example: own 0, normal
        ''' others 2, distributive 0, supplier 1 gives "1010".
        ''' </summary>
        Public Function APSIOnStockSortValue(ss As StockViewSetting, userStockID As Integer) As String
            Dim SortHlavniSklad As String = "1"
            Dim qtyOstatniSklady As Decimal = 0
            Dim qtyNahradniSklady As Decimal = 0
            If Me.Sklady.Count > 0 Then
                For Each ssi As StockItem In ss.Items
                    If userStockID = ssi.ID Then
                        Try
                            SortHlavniSklad = IIf(Me.Sklady(ssi.ID) > 0, "0", "1")
                        Catch ex As Exception
                            SortHlavniSklad = "1"
                        End Try
                    ElseIf ssi.Distributive = False Then
                        Try
                            qtyOstatniSklady += Me.Sklady(ssi.ID)
                        Catch ex As Exception
                            qtyOstatniSklady += 0
                        End Try
                    Else
                        Try
                            qtyNahradniSklady += Me.Sklady(ssi.ID)
                        Catch ex As Exception
                            qtyNahradniSklady += 0
                        End Try
                    End If
                Next
            End If
            Return SortHlavniSklad & IIf(qtyOstatniSklady > 0, "0", "1") & IIf(qtyNahradniSklady > 0, "0", "1") & IIf(Sklad_Dodavatel_Dispozice > 0, "0", "1")
        End Function

        ''' <summary>
        ''' Total of every entry in Sklady plus the supplier quantity, with no settings filter.
        ''' </summary>
        Public ReadOnly Property StavSkladu() As Double
            Get
                Dim qtySklady As Decimal = 0
                For Each q As Double In Me.Sklady.Values
                    qtySklady += q
                Next
                Return qtySklady + Me.Sklad_Dodavatel_Dispozice
            End Get
        End Property
        ''' <summary>
        ''' Quantity of one stock, or 0 when the ID is not a key.
        ''' </summary>
        Public ReadOnly Property StavSkladu(ByVal ID As Integer) As Double
            Get
                Try
                    If Me.Sklady.ContainsKey(ID) Then
                        Return Me.Sklady(ID)
                    Else
                        Return 0
                    End If
                Catch ex As Exception
                    Return 0
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Display text for one stock. It is empty when that stock is icon-only; otherwise the view
        ''' type decides. Top10 turns 12 into "&gt;10" but leaves 7 as "7"; Top5 caps at "&gt;5";
        ''' ShowStockBalance shows the number. DontShowStockBalance, or any type not matched,
        ''' including DefaultIndividual still present after substitution, gives "".
        ''' </summary>
        Public ReadOnly Property StavSkladuVcetneOmezeni(ByVal ID As Integer, stockViewSetting As StockViewSetting, userStockViewType As StockViewTypes, globalStockViewType As StockViewTypes) As String
            Get
                Dim txt As String = ""
                Dim Qty As Double
                Try
                    ' Qty stays at its default 0 when the ID is missing, because the exception is
                    ' swallowed.
                    Qty = CDbl(Me.Sklady(ID).ToString)
                Catch ex As Exception

                End Try
                If stockViewSetting.Item(ID).IconsOnly Then
                    txt = ""
                Else
                    ' A user setting of DefaultIndividual defers to the global view type; the
                    ' parameter is a ByVal copy, so the caller's value is unchanged.
                    If userStockViewType = StockViewTypes.DefaultIndividual Then
                        userStockViewType = globalStockViewType
                    End If
                    Select Case userStockViewType
                        Case StockViewTypes.Top10
                            If Qty > 10 Then
                                txt = ">10"
                            Else
                                ' Assigning the Double to the String relies on implicit
                                ' conversion, which formats with the current culture.
                                txt = Qty
                            End If
                        Case StockViewTypes.Top5
                            If Qty > 5 Then
                                txt = ">5"
                            Else
                                txt = Qty
                            End If
                        Case StockViewTypes.DontShowStockBalance
                            txt = ""
                        Case StockViewTypes.ShowStockBalance
                            txt = Qty
                    End Select
                End If

                Return txt
            End Get
        End Property

        ''' <summary>
        ''' Sums every entry of Sklady except the excluded ID, regardless of any view settings.
        ''' </summary>
        Public ReadOnly Property StavOstatnichSkladu(ByVal IDVynechat As Integer) As Double
            Get
                Dim qty As Double = 0
                For Each k As Integer In Me.Sklady.Keys
                    If k <> IDVynechat Then
                        Try
                            qty += Me.Sklady(k)
                        Catch ex As Exception

                        End Try
                    End If
                Next
                Return qty
            End Get
        End Property
        ''' <summary>
        ''' Like StavOstatnichSkladu, but counts only the stocks listed in ss.ItemsNormal, so
        ''' Distributive stocks and IDs not in the settings are left out.
        ''' </summary>
        Public ReadOnly Property StavOstatnichSkladuMimoDS(ByVal IDVynechat As Integer, ss As StockViewSetting) As Double
            Get
                Dim qty As Double = 0
                For Each s As StockItem In ss.ItemsNormal
                    If s.ID <> IDVynechat Then
                        Try
                            qty += Me.Sklady(s.ID)
                        Catch ex As Exception

                        End Try
                    End If
                Next
                Return qty
            End Get
        End Property
        ''' <summary>
        ''' Totals the ItemsNormal stocks other than IDVynechat, then formats the sum. Top10 and
        ''' Top5 clamp a larger total to the limit and prefix "&gt;"; for example, a total of 12
        ''' gives "&gt;10" under Top10 and "&gt;5" under Top5. Every other view type, including
        ''' DontShowStockBalance, returns the plain number.
        ''' </summary>
        Public ReadOnly Property StavOstatnichSkladuMimoDSVcetneOmezeni(ByVal IDVynechat As Integer, stockViewSetting As StockViewSetting, userStockViewType As StockViewTypes, globalStockViewType As StockViewTypes) As String
            Get
                Dim txt As String = ""
                Dim flat As Boolean = False
                Dim qty As Double = 0
                For Each s As StockItem In stockViewSetting.ItemsNormal
                    If s.ID <> IDVynechat Then
                        Try
                            Dim localQty As Double = 0
                            Try
                                localQty = CDbl(Me.Sklady(s.ID).ToString)
                            Catch ex As Exception

                            End Try
                            qty += localQty
                        Catch ex As Exception

                        End Try
                    End If
                Next
                If userStockViewType = StockViewTypes.DefaultIndividual Then
                    userStockViewType = globalStockViewType
                End If
                Select Case userStockViewType
                    Case StockViewTypes.Top10
                        If qty > 10 Then
                            ' The quantity is overwritten with the limit so the text shows the
                            ' cap, not the real total; flat records that clamping took place.
                            qty = 10
                            flat = True
                        End If
                    Case StockViewTypes.Top5
                        If qty > 5 Then
                            qty = 5
                            flat = True
                        End If
                End Select
                If flat Then
                    txt = ">" & qty.ToString
                Else
                    txt = qty.ToString
                End If
                Return txt
            End Get
        End Property

        ''' <summary>
        ''' Sum of the ItemsNormal stocks only, without the supplier quantity.
        ''' </summary>
        Public ReadOnly Property StavSkladuMimoDS(ss As StockViewSetting) As Double
            Get
                Dim qty As Double = 0
                For Each s As StockItem In ss.ItemsNormal
                    Try
                        qty += Me.Sklady(s.ID)
                    Catch ex As Exception

                    End Try
                Next
                Return qty
            End Get
        End Property
        ''' <summary>
        ''' Sums the ItemsDistributive stocks and adds the supplier quantity only when it is
        ''' positive, so a zero or negative supplier value leaves the total unchanged.
        ''' </summary>
        Public ReadOnly Property StavDSSkladu(ss As StockViewSetting) As Double
            Get
                Dim qty As Double = 0
                For Each s As StockItem In ss.ItemsDistributive
                    Try
                        qty += Me.Sklady(s.ID)
                    Catch ex As Exception

                    End Try
                Next
                If Sklad_Dodavatel_Dispozice > 0 Then
                    Try
                        qty += Me.Sklad_Dodavatel_Dispozice
                    Catch ex As Exception

                    End Try
                End If
                Return qty
            End Get
        End Property
        ''' <summary>
        ''' Přečteme to množství, které chceme zobrazit
        ''' </summary>
        Public ReadOnly Property StavDSSkladVcetneOmezeni(stockViewSetting As StockViewSetting, userStockViewType As StockViewTypes, globalStockViewType As StockViewTypes) As String
            Get
                Dim flat As Boolean = False
                Dim qty As Double = 0
                For Each s As StockItem In stockViewSetting.ItemsDistributive
                    Dim subQty As Double = 0
                    Try
                        subQty = Me.Sklady(s.ID)
                        qty += subQty
                    Catch ex As Exception
                    End Try
                Next
                If Sklad_Dodavatel_Dispozice > 0 Then
                    Try
                        qty += Sklad_Dodavatel_Dispozice
                    Catch ex As Exception

                    End Try
                End If
                If userStockViewType = StockViewTypes.DefaultIndividual Then
                    userStockViewType = globalStockViewType
                End If
                Select Case userStockViewType
                    Case StockViewTypes.Top10
                        If qty > 10 Then
                            qty = 10
                            flat = True
                        End If
                    Case StockViewTypes.Top5
                        If qty > 5 Then
                            qty = 5
                            flat = True
                        End If
                End Select
                If flat Then
                    Return ">" & qty.ToString
                Else
                    Return qty.ToString
                End If
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Catalog row for one product: its group and product identifiers and codes, supplier,
    ''' hide-when-out-of-stock flag and basket count, together with its stock states and price.
    ''' </summary>
    <Serializable>
    Public Class CatalogItemDetail
        Public Property IDSkupina As Integer = -1
        Public Property IDProdukt As Integer = -1
        Public Property KodSkupiny As String = String.Empty
        Public Property KodProduktu As String = String.Empty
        Public Property IDDodavatel As Integer = -1
        Public Property Dodavatel As String = ""
        Public Property SkrytPokudNeniSkladem As Boolean = False
        Public Property CountInBasket As Integer = 0
        ''' <summary>
        ''' Each instance gets its own stock-state object, so instances never share quantity maps.
        ''' </summary>
        Public Property StavySkladu As New CatalogItemStockStates
        Public Property Cena As New CatalogItemPrice(-1)
        Public Property MinPrice As Boolean = False
        Public Property ReturnInfo As String = String.Empty
        ''' <summary>
        ''' Declaring the other constructors removes the implicit parameterless one, so this
        ''' explicit one lets XmlSerializer and object initializers create an instance with the
        ''' property defaults.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Writes the auto-property backing fields directly; StavySkladu, Cena, MinPrice and
        ''' ReturnInfo keep their initializer values.
        ''' </summary>
        Public Sub New(idSkupina As Integer, idProdukt As Integer, kodSkupiny As String, kodProduktu As String, idDodavatel As Integer, dodavatel As String, skrytPokudNeniSkladem As Boolean, pocetvKosiku As Integer)
            With Me
                ._IDSkupina = idSkupina
                ._IDProdukt = idProdukt
                ._KodSkupiny = kodSkupiny
                ._KodProduktu = kodProduktu
                ._IDDodavatel = idDodavatel
                ._Dodavatel = dodavatel
                ._SkrytPokudNeniSkladem = skrytPokudNeniSkladem
                ._CountInBasket = pocetvKosiku
            End With
        End Sub
        ''' <summary>
        ''' Supplier ID is unknown here and becomes -1, the same as the property default.
        ''' </summary>
        Public Sub New(idSkupina As Integer, idProdukt As Integer, kodSkupiny As String, kodProduktu As String, dodavatel As String, skrytPokudNeniSkladem As Boolean, pocetvKosiku As Integer)
            Me.New(idSkupina, idProdukt, kodSkupiny, kodProduktu, -1, dodavatel, skrytPokudNeniSkladem, pocetvKosiku)
        End Sub
        Public Sub New(idSkupina As Integer, idProdukt As Integer, kodProduktu As String, dodavatel As String, skrytPokudNeniSkladem As Boolean, pocetvKosiku As Integer)
            ' Passes an empty group code as well as supplier ID -1; the remaining values are
            ' forwarded unchanged.
            Me.New(idSkupina, idProdukt, String.Empty, kodProduktu, -1, dodavatel, skrytPokudNeniSkladem, pocetvKosiku)
        End Sub
    End Class
#End Region

End Namespace
