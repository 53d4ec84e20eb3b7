' Creates customer-order lines in OBJEDNAVKY_Polozky and reads or writes per-line details. Both
' create paths work in three steps. Database.Table.AddRow first reserves a row and returns its ID.
' One UPDATE then fills that row from a parameter object. Finally, an item pricing object is
' seeded through LoadDefaults and written back for the same ID with SaveItem. CreateItem can call
' AddChainedItems, which calls CreateItem again for each chained catalog entry, passing the new
' line as ParentID and both chaining flags as False, so chaining goes only one level deep.
' Exceptions are logged through Errors.Logger and turned into -1, an empty result or an empty list
' instead of being rethrown.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Documents.DocumentItemBase
Imports Ixleza.ElvaLia.Documents
Imports Ixleza.ERP.Database
Imports Utils = Ixleza.ElvaLia.SQLClient.Utils

Namespace Documents.Orders.Customer

    ''' <summary>
    ''' Holds the shared factory methods and shared accessors for customer-order lines. An instance
    ''' of this class is created only inside CreateService, where it serves as the pricing object
    ''' whose SaveItem writes the price detail.
    ''' </summary>
    Public Class OrderItem
        Inherits Ixleza.ERP.Documents.Orders.OrderItemBase

        ''' <summary>
        ''' Input for CreateService. Order, service, quantity, prices, currency and discount are
        ''' fixed by the constructor. The optional fields are settable after construction.
        ''' </summary>
        Public Class CreateServiceParams

            ''' <summary>
            ''' Has no setter and no constructor argument, so every row made from these parameters
            ''' is written with item type Sluzba.
            ''' </summary>
            Private _Type As DocumentItemType = DocumentItemType.Sluzba
            Public ReadOnly Property Type As DocumentItemType
                Get
                    Return _Type
                End Get
            End Property

            Private _IDOrder As Integer
            Public ReadOnly Property IDOrder As Integer
                Get
                    Return _IDOrder
                End Get
            End Property

            Private _IDService As Integer
            Public ReadOnly Property IDService As Integer
                Get
                    Return _IDService
                End Get
            End Property

            Private _Qty As Double
            Public ReadOnly Property Qty As Double
                Get
                    Return _Qty
                End Get
            End Property

            Private _UnitPriceRetail As Double
            Public ReadOnly Property UnitPriceRetail As Double
                Get
                    Return _UnitPriceRetail
                End Get
            End Property

            Private _UnitPriceCustomer As Double
            Public ReadOnly Property UnitPriceCustomer As Double
                Get
                    Return _UnitPriceCustomer
                End Get
            End Property

            ''' <summary>
            ''' The constructor always overwrites the _notset default. CreateService compares this
            ''' value with the new item's base and foreign currency IDs to decide which price fields
            ''' receive the unit prices.
            ''' </summary>
            Private _UnitPriceCurrency As NSCore.Culture.Currencies = NSCore.Culture.Currencies._notset
            Public ReadOnly Property UnitPriceCurrency As NSCore.Culture.Currencies
                Get
                    Return _UnitPriceCurrency
                End Get
            End Property

            ''' <summary>
            ''' Applied in both currency branches of CreateService, but only when the currency
            ''' matches one of them.
            ''' </summary>
            Private _DiscountPercent As Double
            Public ReadOnly Property DiscountPercent As Double
                Get
                    Return _DiscountPercent
                End Get
            End Property

            ''' <summary>
            ''' Default to -1 when the caller does not set them. IDBusinesCase is written to
            ''' ID_Pripad by CreateService.
            ''' </summary>
            Public Property IDAction As Integer = -1
            Public Property IDActionItem As Integer = -1
            Public Property IDBusinesCase As Integer = -1
            Public Property Note As String = ""

            ''' <summary>
            ''' Copies every argument into the read-only backing fields. Type keeps its Sluzba
            ''' default.
            ''' </summary>
            Public Sub New(IDOrder As Integer, IDService As Integer, Qty As Double, UnitPriceRetail As Double, UnitPriceCustomer As Double, UnitPriceCurrency As NSCore.Culture.Currencies, DiscountPercent As Double)
                _IDOrder = IDOrder
                _IDService = IDService
                _Qty = Qty
                _UnitPriceRetail = UnitPriceRetail
                _UnitPriceCustomer = UnitPriceCustomer
                _UnitPriceCurrency = UnitPriceCurrency
                _DiscountPercent = DiscountPercent
            End Sub

        End Class

        ''' <summary>
        ''' Vytvoření položky typu služba
        ''' </summary>
        ''' <param name="params">Parametry pro založení</param>
        ''' <returns>ID nové položky</returns>
        Public Shared Function CreateService(params As CreateServiceParams) As Integer
            ' Wraps the whole method, so any exception, including one from AddRow, the rate lookup
            ' or SaveItem, ends in a logged error and a return value of -1.
            Try

                ' Reserves a new row and returns its ID. The UPDATE below and SaveItem both
                ' address the row only through this ID.
                Dim newItemID As Integer = Database.Table.AddRow("OBJEDNAVKY_Polozky")

                ' The foreign currency comes from the order. Unlike CreateItem, which uses the
                ' rate stored on the order (Order.Kurz), this path fetches the rate from the
                ' exchange-rate service for the DocumentItemSale purpose.
                Dim IDCurrencyForeign As Integer = Orders.OrderBase.IDMenaCizi(params.IDOrder)
                Dim ExchangeRate As Double = Culture.ExRates.ExchangeRate.GetExRate( _
                    NSCore.Culture.ExRates.ExRatePurposes.DocumentItemSale, _
                    IDCurrencyForeign, _
                    -1
                ).exRate

                ' Looks up the base unit of the service's catalog item. It goes into both
                ' ID_MJednotka and the pricing data, so the row and its price detail share one
                ' unit.
                Dim IDUnitBase As Integer = Catalogs.Products.CatalogItem.IDUnitBase(params.IDService)

                Using cmd As New SQLCommand

                    ' Writes identity columns, the quantity, zero delivered, cancelled and
                    ' to-expedite quantities, the note parameter, an empty Cizi_Kod and -1 for
                    ' CustomerItemID and IDParent. No price columns are set here; prices come only
                    ' from SaveItem below. The vbNewLine and vbTab pieces only lay out the SQL
                    ' text.
                    cmd.CommandText = vbNewLine & vbTab & "UPDATE" & vbTab & vbTab & "OBJEDNAVKY_Polozky " _
                        & vbNewLine & vbTab & "SET" & vbTab & vbTab & vbTab & "ID_Objednavka=" & params.IDOrder & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "ID_Produkt=" & params.IDService & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "ID_MJednotka=" & IDUnitBase & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "ID_TypPolozky=" & params.Type & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "ID_Pripad=" & params.IDBusinesCase & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Mnozstvi=" & Utils.Numeric.ToSQLFormat(params.Qty) & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Mnozstvi_Dodano=" & Utils.Numeric.ToSQLFormat(0.0) & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Mnozstvi_Zruseno=" & Utils.Numeric.ToSQLFormat(0.0) & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Mnozstvi_Expedovat=" & Utils.Numeric.ToSQLFormat(0.0) & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Poznamka=" & cmd.AddParameter("@Poznamka", SqlDbType.NVarChar, If(params.Note, ""), 400) & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Cizi_Kod='', " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "CustomerItemID=" & -1 & ", " _
                        & vbNewLine & vbTab & vbTab & vbTab & vbTab & "IDParent = " & -1 & " " _
                        & vbNewLine & vbTab & "WHERE" & vbTab & vbTab & "ID=" & newItemID

                    ' Runs the UPDATE before the pricing object is built, so the row already holds
                    ' its order, product and type when SaveItem writes prices for it.
                    cmd.ExecuteNonQuery(5)

                    ' Used only as the pricing carrier for the new row. It is dropped once
                    ' SaveItem has run.
                    Dim newItem As New Orders.Customer.OrderItem

                    ' Seeds the item with the application's base currency, the order's foreign
                    ' currency, the sale rate, the VAT rate of the service for the session's
                    ' IDStredisko, and the base unit.
                    Dim orderItemBaseData As New DocumentItemBaseData( _
                        Culture.Currency.Info.ID, _
                        IDCurrencyForeign, _
                        ExchangeRate, _
                        Catalogs.Products.CatalogItem.VAT(params.IDService, Session.Info.IDStredisko).Sazba, _
                        IDUnitBase _
                    )

                    newItem.LoadDefaults(
                        Data:=orderItemBaseData
                    )

                    ' Set after LoadDefaults so the defaults do not overwrite the quantity.
                    newItem.Quantity = params.Qty

                    ' Chooses which price fields receive the passed prices. If UnitPriceCurrency
                    ' equals the base currency, the base retail and customer prices are set. If it
                    ' equals the foreign currency, the foreign ones are set instead. If it matches
                    ' neither, no price or discount is set and the item keeps its LoadDefaults
                    ' values. When base and foreign currency are the same, the first branch wins.
                    If newItem.IDCurrencyBase = params.UnitPriceCurrency Then
                        newItem.UnitPriceRetail = params.UnitPriceRetail
                        newItem.UnitPriceCustomer = params.UnitPriceCustomer
                        newItem.DiscountPercent = params.DiscountPercent
                    ElseIf newItem.IDCurrencyForeign = params.UnitPriceCurrency Then
                        newItem.UnitPriceRetailForeign = params.UnitPriceRetail
                        newItem.UnitPriceCustomerForeign = params.UnitPriceCustomer
                        newItem.DiscountPercent = params.DiscountPercent
                    End If

                    ' Writes the item's price detail into the row reserved above, marked with the
                    ' Order price-detail type.
                    newItem.SaveItem(
                        newItemID,
                        Orders.Customer.OrderItem.PriceDetailItemType.Order
                    )

                    ' Releases the reference inside the Using block. The item is not used after
                    ' SaveItem.
                    newItem = Nothing

                End Using

                Return newItemID

            Catch ex As Exception
                ' Logs with the current method as context. The -1 return is the only failure
                ' signal a caller of CreateService receives.
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return -1
            End Try
        End Function


        ''' <summary>
        ''' Input for CreateItem. The two short constructors fix QtyIssued and QtyCanceled at 0,
        ''' ParentID at -1, Type at Zbozi and both chaining flags at True. AddChainedItems uses the
        ''' full constructor to build child lines.
        ''' </summary>
        Public Class CreateItemParams
            ''' <summary>
            ''' The full constructor always overwrites this default with its Type argument.
            ''' </summary>
            Private _Type As DocumentItemType = DocumentItemType.Zbozi
            Public ReadOnly Property Type As DocumentItemType
                Get
                    Return _Type
                End Get
            End Property

            Private _IDOrder As Integer
            Public ReadOnly Property IDOrder As Integer
                Get
                    Return _IDOrder
                End Get
            End Property

            Private _IDCatalogSubItem As Integer
            Public ReadOnly Property IDCatalogSubItem As Integer
                Get
                    Return _IDCatalogSubItem
                End Get
            End Property

            Private _Qty As Double
            Public ReadOnly Property Qty As Double
                Get
                    Return _Qty
                End Get
            End Property

            Private _QtyIssued As Double
            Public ReadOnly Property QtyIssued As Double
                Get
                    Return _QtyIssued
                End Get
            End Property

            Private _QtyCanceled As Double
            Public ReadOnly Property QtyCanceled As Double
                Get
                    Return _QtyCanceled
                End Get
            End Property

            Private _UnitPriceRetail As Double
            Public ReadOnly Property UnitPriceRetail As Double
                Get
                    Return _UnitPriceRetail
                End Get
            End Property

            Private _UnitPriceCustomer As Double
            Public ReadOnly Property UnitPriceCustomer As Double
                Get
                    Return _UnitPriceCustomer
                End Get
            End Property

            Private _DiscountPercent As Double
            Public ReadOnly Property DiscountPercent As Double
                Get
                    Return _DiscountPercent
                End Get
            End Property

            ''' <summary>
            ''' Written as-is to CustomerItemID. The first short constructor passes -1.
            ''' </summary>
            Private _CustomerOrderItemID As Integer
            Public ReadOnly Property CustomerOrderItemID As Integer
                Get
                    Return _CustomerOrderItemID
                End Get
            End Property

            ''' <summary>
            ''' Written to IDParent. CreateItem starts chaining only when this value is 0 or less,
            ''' which is how top-level lines are told apart from chained child lines.
            ''' </summary>
            Private _ParentID As Integer
            Public ReadOnly Property ParentID As Integer
                Get
                    Return _ParentID
                End Get
            End Property

            ''' <summary>
            ''' Together with AddChainedServices, decides which entry types AddChainedItems creates.
            ''' Chaining runs only when at least one of the two is True.
            ''' </summary>
            Private _AddChainedGoods As Boolean
            Public ReadOnly Property AddChainedGoods As Boolean
                Get
                    Return _AddChainedGoods
                End Get
            End Property

            Private _AddChainedServices As Boolean
            Public ReadOnly Property AddChainedServices As Boolean
                Get
                    Return _AddChainedServices
                End Get
            End Property

            Public Property DoNotOrder As Boolean = False
            Public Property DoNotReserve As Boolean = False

            ''' <summary>
            ''' Written to ID_Vozidlo through an int parameter. The -1 default is stored unchanged
            ''' when no vehicle is given.
            ''' </summary>
            Public Property VehicleID As Integer = -1

            ''' <summary>
            ''' Sent as an NVarChar parameter with length 150, shorter than the 400 used by
            ''' CreateService.
            ''' </summary>
            Public Property Note As String = ""

            ''' <summary>
            ''' Shorthand for a new top-level goods line with no customer item reference (-1) and
            ''' both chaining flags on.
            ''' </summary>
            Public Sub New(IDOrder As Integer, IDCatalogSubItem As Integer, Qty As Double, UnitPriceRetail As Double, UnitPriceCustomer As Double, DiscountPercent As Double)
                Me.New(IDOrder, IDCatalogSubItem, Qty, 0, 0, UnitPriceRetail, UnitPriceCustomer, DiscountPercent, -1, -1, DocumentItemType.Zbozi, True, True)
            End Sub

            ''' <summary>
            ''' Same as the shorthand above, but links the line to a customer order item through
            ''' CustomerOrderItemID.
            ''' </summary>
            Public Sub New(IDOrder As Integer, IDCatalogSubItem As Integer, Qty As Double, UnitPriceRetail As Double, UnitPriceCustomer As Double, DiscountPercent As Double, CustomerOrderItemID As Integer)
                Me.New(IDOrder, IDCatalogSubItem, Qty, 0, 0, UnitPriceRetail, UnitPriceCustomer, DiscountPercent, CustomerOrderItemID, -1, DocumentItemType.Zbozi, True, True)
            End Sub

            ''' <summary>
            ''' Stores every argument unchanged. No check is made on quantities, prices or IDs.
            ''' </summary>
            Public Sub New(IDOrder As Integer, IDCatalogSubItem As Integer, Qty As Double, QtyIssued As Double, QtyCanceled As Double, UnitPriceRetail As Double, UnitPriceCustomer As Double, DiscountPercent As Double, CustomerOrderItemID As Integer, ParentID As Integer, Type As DocumentItemType, AddChainedGoods As Boolean, AddChainedServices As Boolean)
                _IDOrder = IDOrder
                _IDCatalogSubItem = IDCatalogSubItem
                _Qty = Qty
                _QtyIssued = QtyIssued
                _QtyCanceled = QtyCanceled

                _UnitPriceRetail = UnitPriceRetail
                _UnitPriceCustomer = UnitPriceCustomer
                _DiscountPercent = DiscountPercent
                _CustomerOrderItemID = CustomerOrderItemID
                _ParentID = ParentID

                _Type = Type
                _AddChainedGoods = AddChainedGoods
                _AddChainedServices = AddChainedServices
            End Sub

        End Class


        ''' <summary>
        ''' Carries CreateItem's outcome. OrderItemID stays -1 unless AddRow succeeded. ChainedItems
        ''' maps each created child line ID to its ordered quantity and starts as an empty list,
        ''' never Nothing.
        ''' </summary>
        Public Class CreateItemResult
            Public Property OrderItemID As Integer = -1
            Public Property ChainedItems As System.Collections.Generic.SortedList(Of Integer, Double) = New System.Collections.Generic.SortedList(Of Integer, Double)
        End Class

        ''' <summary>
        ''' Vytvoření položky typu zboží
        ''' </summary>
        ''' <param name="Params">Parametry pro zalození</param>
        ''' <returns>ID nové položky</returns>
        Public Shared Function CreateItem(Params As CreateItemParams) As CreateItemResult

            ' The command is opened outside the Try, so it is disposed on both the success return
            ' and the error return.
            Using cmd As New SQLCommand
                Try

                    Dim result As New CreateItemResult()
                    ' When AddRow returns 0 or less, the If below is skipped and the result comes
                    ' back with that ID and an empty chain, with nothing written.
                    result.OrderItemID = Database.Table.AddRow("OBJEDNAVKY_Polozky")

                    If result.OrderItemID > 0 Then

                        ' Resolves the parent catalog item of the sub-item. For goods it supplies
                        ' the base unit below.
                        Dim IDCatalogProduct As Integer = Catalogs.Products.CatalogItemProduct.IDCatalogItem(Params.IDCatalogSubItem)

                        Dim IDCurrencyForeign As Integer = Orders.OrderBase.IDMenaCizi(Params.IDOrder)

                        ' Takes the rate stored on the order, so the line uses the same rate as
                        ' the rest of that order.
                        Dim ExchangeRate As Double = Order.Kurz(Params.IDOrder)

                        ' Fetched per sub-item and the session's IDStredisko. Only its Sazba is
                        ' passed on to the pricing data.
                        Dim VATRate As Accounting.VATRate = Catalogs.Products.CatalogItem.VAT(Params.IDCatalogSubItem, Session.Info.IDStredisko)

                        Dim UnitPriceCustomerBase As Double = 0
                        Dim UnitPriceRetailBase As Double = 0

                        ' Converts the passed foreign unit prices to base currency, rounded to the
                        ' configured CurrencyDigits. With RateDivide off, the price is multiplied
                        ' by the rate; with it on, the price is divided. Example: retail 10, rate
                        ' 25, 2 digits gives 250.00 when multiplying and 0.40 when dividing.
                        If Not Config.Configuration(Of Global.Ixleza.ERP.Config.Global.Currencies.ExchangeRate).O().RateDivide Then
                            UnitPriceRetailBase = Math.Round(Params.UnitPriceRetail * ExchangeRate, Config.Configuration(Of Config.Global.Localization.Rounding).O().CurrencyDigits)
                            UnitPriceCustomerBase = Math.Round(Params.UnitPriceCustomer * ExchangeRate, Config.Configuration(Of Config.Global.Localization.Rounding).O().CurrencyDigits)
                        Else
                            UnitPriceRetailBase = Math.Round(Params.UnitPriceRetail / ExchangeRate, Config.Configuration(Of Config.Global.Localization.Rounding).O().CurrencyDigits)
                            UnitPriceCustomerBase = Math.Round(Params.UnitPriceCustomer / ExchangeRate, Config.Configuration(Of Config.Global.Localization.Rounding).O().CurrencyDigits)
                        End If

                        ' The -1 start value is always replaced by one of the two branches.
                        Dim IDUnitBase As Integer = -1

                        ' Goods take the base unit of their parent catalog item. Every other type
                        ' takes the unit of the passed ID directly.
                        If Params.Type = DocumentItemType.Zbozi Then
                            IDUnitBase = Catalogs.Products.CatalogItem.IDUnitBase(IDCatalogProduct)
                        Else
                            IDUnitBase = Catalogs.Products.CatalogItem.IDUnitBase(Params.IDCatalogSubItem)
                        End If

                        ' Fills the reserved row with base and foreign prices. Totals are unit
                        ' price times Qty and are not rounded again. The discount amount is the
                        ' retail total minus the customer total. Example: base retail 250, base
                        ' customer 225, Qty 2 gives Cena_Celkem2 500, Cena_Celkem_PoSleve2 450 and
                        ' Sleva_Castka2 50. The foreign columns use the passed prices unrounded.
                        ' ID_Pripad is forced to -1 and Mnozstvi_Expedovat to 0.
                        cmd.CommandText = vbNewLine & vbTab & "UPDATE" & vbTab & vbTab & "OBJEDNAVKY_Polozky " _
                            & vbNewLine & vbTab & "SET" & vbTab & vbTab & vbTab & "ID_Objednavka=" & Params.IDOrder & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "ID_Produkt=" & Params.IDCatalogSubItem & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "ID_MJednotka=" & IDUnitBase & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "ID_TypPolozky=" & Params.Type & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "ID_Pripad=-1, " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Cena_MJ2=" & Utils.Numeric.ToSQLFormat(UnitPriceRetailBase) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Cena_MJ_Cizi2=" & Utils.Numeric.ToSQLFormat(Params.UnitPriceRetail) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Cena_Celkem2=" & Utils.Numeric.ToSQLFormat(UnitPriceRetailBase * Params.Qty) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Cena_Celkem_Cizi2=" & Utils.Numeric.ToSQLFormat(Params.UnitPriceRetail * Params.Qty) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Cena_MJ_PoSleve2=" & Utils.Numeric.ToSQLFormat(UnitPriceCustomerBase) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Cena_MJ_PoSleve_Cizi2=" & Utils.Numeric.ToSQLFormat(Params.UnitPriceCustomer) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Cena_Celkem_PoSleve2=" & Utils.Numeric.ToSQLFormat(UnitPriceCustomerBase * Params.Qty) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Cena_Celkem_PoSleve_Cizi2=" & Utils.Numeric.ToSQLFormat(Params.UnitPriceCustomer * Params.Qty) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Sleva_Castka2=" & Utils.Numeric.ToSQLFormat((UnitPriceRetailBase * Params.Qty) - (UnitPriceCustomerBase * Params.Qty)) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Sleva_Castka_Cizi2=" & Utils.Numeric.ToSQLFormat((Params.UnitPriceRetail * Params.Qty) - (Params.UnitPriceCustomer * Params.Qty)) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Mnozstvi=" & Utils.Numeric.ToSQLFormat(Params.Qty) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Mnozstvi_Dodano=" & Utils.Numeric.ToSQLFormat(Params.QtyIssued) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Mnozstvi_Zruseno=" & Utils.Numeric.ToSQLFormat(Params.QtyCanceled) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Mnozstvi_Expedovat=0, " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Cizi_Kod='', " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "CustomerItemID=" & Params.CustomerOrderItemID & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "IDParent = " & Params.ParentID & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Neobjednavat = " & cmd.AddParameter("@Neobjednavat", SqlDbType.Int, If(Params.DoNotOrder, 1, 0)) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Nerezervovat = " & cmd.AddParameter("@Nerezervovat", SqlDbType.Int, If(Params.DoNotReserve, 1, 0)) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "ID_Vozidlo = " & cmd.AddParameter("@ID_Vozidlo", SqlDbType.Int, Params.VehicleID) & ", " _
                            & vbNewLine & vbTab & vbTab & vbTab & vbTab & "Poznamka = " & cmd.AddParameter("@Poznamka", SqlDbType.NVarChar, Params.Note, 150) & " " _
                            & vbNewLine & vbTab & "WHERE" & vbTab & vbTab & "ID=" & result.OrderItemID

                        ' Must finish before SaveItem below, which writes price detail to the same
                        ' row ID.
                        cmd.ExecuteNonQuery(5)


                        'Prodejka
                        Using orderItemBase As New DocumentItemBase()

                            ' Built from the same currency pair, rate, VAT rate and unit that were
                            ' used for the UPDATE, so the price detail matches the row.
                            Dim orderItemBaseData As New DocumentItemBaseData( _
                                Ixleza.ERP.Culture.Currency.Info.ID, _
                                IDCurrencyForeign, _
                                ExchangeRate, _
                                VATRate.Sazba, _
                                IDUnitBase _
                            )

                            ' Defaults are loaded first. The purchase price, quantity and prices
                            ' set afterwards override them.
                            orderItemBase.LoadDefaults(Data:=orderItemBaseData)
                            ' The purchase price is taken from the sub-item's catalog entry, not
                            ' from the parameters.
                            orderItemBase.UnitPurchasePrice = Catalogs.Products.CatalogItemProduct.NakupniCena(Params.IDCatalogSubItem)
                            orderItemBase.Quantity = Params.Qty
                            ' Only the foreign unit prices are handed over, matching the values
                            ' the caller passed in Params.
                            orderItemBase.UnitPriceRetailForeign = Params.UnitPriceRetail
                            orderItemBase.UnitPriceCustomerForeign = Params.UnitPriceCustomer

                            ' Writes the price detail for the new row with the Order price-detail
                            ' type.
                            orderItemBase.SaveItem(
                                result.OrderItemID,
                                DocumentItemBase.PriceDetailItemType.Order
                            )

                        End Using

                        'Řetězení
                        If Params.Type = DocumentItemType.Zbozi And (Params.AddChainedGoods Or Params.AddChainedServices) And Params.ParentID <= 0 Then
                            'Pokud funkce volána z MOD, nepoužívat !!!
                            result.ChainedItems = OrderItem.AddChainedItems( _
                                ParentOrderItemID:=result.OrderItemID, ParentOrderID:=Params.IDOrder, ParentProductID:=Params.IDCatalogSubItem, ParentQuantityToOrder:=Params.Qty, ParentQuantityCanceled:=Params.QtyCanceled, ExRate:=ExchangeRate, AddChainedServices:=Params.AddChainedServices, AddChainedGoods:=Params.AddChainedGoods _
                            )
                        End If
                    End If

                    ' For a top-level goods line with a chaining flag set, ChainedItems holds the
                    ' child lines. Each child was created with ParentID set to this line and both
                    ' chaining flags False, so the children start no further chaining.
                    Return result
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    ' On any exception the caller gets a fresh result with OrderItemID -1 and an
                    ' empty chain, however far the method had got.
                    Return New OrderItem.CreateItemResult()
                End Try
            End Using
        End Function


        ''' <summary>
        ''' Creates child lines for the catalog entries chained to the parent product and returns a
        ''' map from each created line ID to its ordered quantity. The map is empty when there is no
        ''' chain, when nothing is created or when an exception occurs.
        ''' </summary>
        Public Shared Function AddChainedItems(ParentOrderItemID As Integer, ParentOrderID As Integer, ParentProductID As Integer, ParentQuantityToOrder As Double, ParentQuantityCanceled As Double, ExRate As Double, AddChainedServices As Boolean, AddChainedGoods As Boolean) As SortedList(Of Integer, Double)

            Try

                Dim createdChain As New SortedList(Of Integer, Double)

                ' Short-circuits products with no chain, which then return the empty list.
                If Catalogs.Products.CatalogItemBase.HasChainedItems(ParentProductID, False) Then

                    ' The order's partner is passed into the chain lookup, so the chained entries
                    ' and their Cena can depend on the customer of the order.
                    Dim chain As SortedList(Of Integer, Ixleza.ERP.Catalogs.Products.ChainedItem) = Catalogs.Products.CatalogItemBase.ChainedItems(ParentProductID, False, ERP.Documents.Orders.OrderBase.IDPartner(ParentOrderID), False)

                    For Each chainedItemData As Catalogs.Products.ChainedItem In chain.Values

                        ' Converts the chained entry's price with the order's rate and rounds it
                        ' to CurrencyDigits. Example: Cena 100 and ExRate 25 give 2500 with
                        ' RateDivide on and 4 with it off.
                        Dim custPriceBase As Double = 0

                        If Config.Configuration(Of Global.Ixleza.ERP.Config.Global.Currencies.ExchangeRate).O().RateDivide Then
                            custPriceBase = Math.Round(chainedItemData.Cena * ExRate, Config.Configuration(Of Config.Global.Localization.Rounding).O().CurrencyDigits)
                        Else
                            custPriceBase = Math.Round(chainedItemData.Cena / ExRate, Config.Configuration(Of Config.Global.Localization.Rounding).O().CurrencyDigits)
                        End If

                        ' Child quantities scale with the parent. An entry with Mnozstvi 2 under a
                        ' parent ordered 3 times and cancelled once gives 6 ordered and 2
                        ' cancelled.
                        Dim chainedQtyToOrder As Double = chainedItemData.Mnozstvi * ParentQuantityToOrder
                        Dim chainedQtyCanceled As Double = chainedItemData.Mnozstvi * ParentQuantityCanceled

                        ' Only goods and service entries create lines. Any other type is skipped.
                        Select Case chainedItemData.IDTyp

                            Case Ixleza.ElvaLia.Catalogs.Products.TypKarty.Zbozi
                                If AddChainedGoods Then

                                    Dim productID As Integer = chainedItemData.IDProdukt
                                    Dim IDSupplierProduct As Integer = -1

                                    ' For goods not tied to a supplier, AutoSplitter is run over
                                    ' the order's warehouse for the child quantity, excluding
                                    ' unavailable quantity. The product of its first split item is
                                    ' used.
                                    If Not chainedItemData.ChainedToSupplier Then

                                        Dim splitter As New Catalogs.Products.AutoSplitter( _
                                            chainedItemData.IDProdukt, Order.IDSklad(ParentOrderID), chainedQtyToOrder, Catalogs.Products.AutoSplitter.NotAvailableBehaviaor.ExcludeNotAvailableQty, False _
                                        )

                                        If splitter.SplittedItems.Count > 0 Then
                                            IDSupplierProduct = splitter.SplittedItems(0).IDProdukt
                                        End If

                                    End If

                                    ' Falls back to the parent product's supplier when no split
                                    ' item was found or the entry is tied to a supplier, and
                                    ' resolves the child product for that supplier through GetID.
                                    If IDSupplierProduct = -1 Then
                                        Dim supplierID As Integer = Catalogs.Products.CatalogItemProduct.IDDodavatel(ParentProductID)
                                        IDSupplierProduct = Catalogs.Products.CatalogItemProduct.GetID(productID, supplierID, True)
                                    End If

                                    ' The converted price is passed as both retail and customer
                                    ' price with a 0 discount. ParentID points to the parent line,
                                    ' both chaining flags are False and DoNotOrder is True, so the
                                    ' child line is not ordered from a supplier.
                                    Dim newItemID As Integer = OrderItem.CreateItem( _
                                        New CreateItemParams(ParentOrderID, IDSupplierProduct, chainedQtyToOrder, 0, chainedQtyCanceled, custPriceBase, custPriceBase, 0, -1, ParentOrderItemID, DocumentItemType.Zbozi, False, False) With {
                                            .DoNotOrder = True
                                        } _
                                    ).OrderItemID

                                    ' A failed CreateItem returns -1 and is left out of the map.
                                    ' The recorded value is the child's ordered quantity.
                                    If newItemID > 0 Then
                                        createdChain.Add(newItemID, chainedQtyToOrder)
                                    End If

                                End If

                            ' Services use the chained product ID directly, with no supplier
                            ' lookup or splitting.
                            Case Ixleza.ElvaLia.Catalogs.Products.TypKarty.Sluzba
                                If AddChainedServices Then

                                    Dim newItemID As Integer = OrderItem.CreateItem( _
                                        New CreateItemParams(ParentOrderID, chainedItemData.IDProdukt, chainedQtyToOrder, 0, chainedQtyCanceled, custPriceBase, custPriceBase, 0, -1, ParentOrderItemID, DocumentItemType.Sluzba, False, False) With {
                                            .DoNotOrder = True
                                        } _
                                    ).OrderItemID

                                    ' Same rule as for goods: only line IDs above 0 are recorded,
                                    ' each with its ordered quantity.
                                    If newItemID > 0 Then
                                        createdChain.Add(newItemID, chainedQtyToOrder)
                                    End If

                                End If

                        End Select

                    Next

                End If

                Return createdChain

            Catch ex As Exception
                ' Lines created before the exception stay in the table but are not in the returned
                ' list.
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return New SortedList(Of Integer, Double)
            End Try
        End Function


        ''' <summary>
        ''' Reads and writes Neobjednavat for one line by ID. The getter treats NULL as 0 and reads
        ''' without locks. It returns False when the query throws.
        ''' </summary>
        Public Shared Property DoNotOrderItem(ID As Integer) As Boolean
            Get
                Using cmd As New SQLCommand
                    Try

                        cmd.CommandText = "SELECT ISNULL(Neobjednavat, 0) AS Neobjednavat FROM OBJEDNAVKY_Polozky with (nolock) WHERE ID = " & ID

                        Return cmd.ScalarBoolean()

                    Catch ex As Exception
                        Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                        Return False
                    End Try
                End Using
            End Get
            Set(value As Boolean)
                Using cmd As New SQLCommand
                    Try

                        ' The audit entry is written before the UPDATE. If writing it throws, the
                        ' UPDATE is skipped and the exception is only logged. ItemText with order
                        ' info supplies the described line.
                        Security.Logger.WriteLog(
                            ID,
                            Security.RecordTypes.ORDER_CUSTOMER_ITEM,
                            Security.RecordChangeTypes.Edit,
                            "Nastaveno neobjednávat u dodavatele položku objednávky: " & ItemText(ID, True)
                        )

                        ' Stores True as 1 and False as 0.
                        cmd.CommandText = "UPDATE OBJEDNAVKY_Polozky SET Neobjednavat = " & If(value, 1, 0) & " WHERE ID = " & ID

                        cmd.ExecuteNonQuery(10)

                    Catch ex As Exception
                        ' Errors are swallowed, so the setter gives a caller no sign that the
                        ' update failed.
                        Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    End Try
                End Using
            End Set
        End Property

        ''' <summary>
        ''' Builds a display text "Code Brand - Name" from the catalog item returned by
        ''' OrderItemBase.IDSkupina for the line. It can append the order number and customer name,
        ''' and returns an empty string on error.
        ''' </summary>
        Public Shared ReadOnly Property ItemText(ID As Integer, WithParentOrderInfo As Boolean) As String
            Get
                Try

                    Dim text As String = ""
                    Dim IDSkupina As Integer = OrderItemBase.IDSkupina(ID)

                    If IDSkupina > 0 Then
                        ' Example: a catalog item with code A1, brand B and name N gives "A1 B -
                        ' N".
                        text = Catalogs.Products.CatalogItemBase.Code(IDSkupina) _
                            & " " & Catalogs.Products.CatalogItem.BrandName(IDSkupina) _
                            & " - " & Catalogs.Products.CatalogItem.Nazev(IDSkupina)
                    Else
                        text = Catalogs.Products.CatalogItemBase.Code(IDSkupina) _
                            & " " & Catalogs.Products.CatalogItem.BrandName(IDSkupina) _
                            & " - " & Catalogs.Products.CatalogItem.Nazev(IDSkupina)
                    End If

                    ' Looks up the line's order, then appends that order's number and customer
                    ' name in parentheses after the item text.
                    If WithParentOrderInfo Then
                        Dim parentOrderID As Integer = OrderItemBase.IDObjednavka(ID)
                        Dim orderNumber As String = Orders.OrderBase.Cislo(parentOrderID)
                        Dim customerName As String = Order.OdberatelNazev(parentOrderID)

                        text &= " (objednávka: " & orderNumber & ", " & customerName & ")"
                    End If

                    Return text

                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    ' Returns an empty string after logging, so the audit message in
                    ' DoNotOrderItem still gets written, just without the item description.
                    Return ""
                End Try
            End Get
        End Property

    End Class

End Namespace
