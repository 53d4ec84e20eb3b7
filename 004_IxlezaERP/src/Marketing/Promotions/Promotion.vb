' Models one promotion: header values fixed at construction, plus three key-ordered collections of
' standard, conditioned and bonus lines that callers fill through the exposed SortedLists.
' ApplyToOrder reads only the conditioned lines. It turns each reward of a fully available line
' marked Deliver into a product or service row on the customer order. Each row that comes back
' with a positive ID is passed to ApplyExhaustion, which records the draw in
' SKLAD_Produkty_Akce_SPEC_Cerpani. That record reaches back through the reward's Parent chain for
' the partner and the IDs.
Imports Ixleza.ElvaLia.SQLClient
Imports ncCulture = Ixleza.ElvaLia.Culture

Namespace Marketing.Promotions
Public Class Promotion

    Private _Parent As Promotions = Nothing
    Public ReadOnly Property Parent As Promotions
        Get
            Return _Parent
        End Get
    End Property

    Private _ID As Integer = -1
    Public ReadOnly Property ID As Integer
        Get
            Return _ID
        End Get
    End Property

    Private _Name As String = ""
    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    ''' <summary>
    ''' Typed Object so a database null can be held as DBNull.Value (the default here) instead of a
    ''' date; the constructor overwrites both bounds.
    ''' </summary>
    Private _ValidFrom As Object = DBNull.Value
    Public ReadOnly Property ValidFrom As Object
        Get
            Return _ValidFrom
        End Get
    End Property

    Private _ValidTo As Object = DBNull.Value
    Public ReadOnly Property ValidTo As Object
        Get
            Return _ValidTo
        End Get
    End Property

    '   Standard Lines
    Private _StandardItems As New SortedList(Of Integer, ItemStandard)
    ''' <summary>
    ''' The property hands out the live list, so callers add lines to it directly; SortedList keeps
    ''' them in key order and throws ArgumentException on a duplicate key.
    ''' </summary>
    Public ReadOnly Property StandardItems As SortedList(Of Integer, ItemStandard)
        Get
            Return _StandardItems
        End Get
    End Property

    '   Conditioned Lines
    Private _ConditionedItems As New SortedList(Of Integer, ItemConditioned)
    ''' <summary>
    ''' ApplyToOrder reads only this list; standard and bonus lines take no part in applying
    ''' rewards.
    ''' </summary>
    Public ReadOnly Property ConditionedItems As SortedList(Of Integer, ItemConditioned)
        Get
            Return _ConditionedItems
        End Get
    End Property

    '   Bonus Lines
    Private _BonusItems As New SortedList(Of Integer, ItemBonus)
    Public ReadOnly Property BonusItems As SortedList(Of Integer, ItemBonus)
        Get
            Return _BonusItems
        End Get
    End Property

    Public Sub New(Parent As Promotions, ID As Integer, Name As String, ValidFrom As Object, ValidTo As Object)
        _Parent = Parent
        _ID = ID
        _Name = Name
        _ValidFrom = ValidFrom
        _ValidTo = ValidTo
    End Sub


    ''' <summary>
    ''' Prejde v rámci Platnosti štandardne aplikovateľné ItemConditioned s ApplyStatus = Deliver
    ''' </summary>
    ''' <param name="IDOrder">ID dokladu</param>
    ''' <remarks>Promotion object musi byt naplneny zakazniky a podmienkami</remarks>
    Public Function ApplyToOrder(IDOrder As Integer, IDWarehouse As Integer) As Boolean

        ' A line produces rewards only when it is both AvailableComplete and has ApplyStatus
        ' Deliver; And (not AndAlso) evaluates both properties every time.
        For Each ItemC In ConditionedItems.Values
            If ItemC.Availability = ItemConditioned.AvailabilityStates.AvailableComplete And ItemC.ApplyStatus = ItemConditioned.ApplyStatuses.Deliver Then
                Dim OrderItemID As Integer = -1

                For Each Reward In ItemC.Rewards.Values

                    ' The reward quantity scales with how many times the line is available:
                    ' QtyAvailabile 3 and Reward.Qty 2 give dQty 6, which is used as the row
                    ' quantity and in the recorded totals.
                    Dim dQty As Integer = ItemC.QtyAvailabile * Reward.Qty

                    Select Case Reward.RewardType
                        Case ItemConditioned.Reward.RewardTypes.ProductItem '   produkt, tovar bez ceny, 100% alebo skodou/darom

                            Dim UnitPrice As Double = Reward.Price '   v cene platnej v čase pridania (vytvorenia promo záznamu) akcie

                            ' Picks the product for the reward's catalog item in the given
                            ' warehouse; if IDProdukt is not above zero, the reward is skipped
                            ' with no order row and no exhaustion record.
                            Dim Product As Catalogs.Products.PriorizedProduct = Catalogs.Products.PriorizedProduct.GetPriorizedProduct(Reward.IDCatalogItem, IDWarehouse)
                            If Product.IDProdukt > 0 Then

                                ' The order is loaded again for each product reward; its currency
                                ' and partner select the exchange rate.
                                Dim CurrOrder As Documents.Orders.Customer.Order = Documents.Orders.OrderBase.NewCustomerOrderByID(IDOrder)
                                Dim OrderCurrency As ncCulture.Currencies = CurrOrder.IDMenaCizi
                                Dim OrderPartnerID As Integer = CurrOrder.IDPartner

                                '   prepocitava UnitPrice, odmena a zaroven Hodnota_Nakup sa musia ratat v mene dokladu
                                Dim xRate As Culture.ExRates.ExchangeRate = Culture.ExRates.ExchangeRate.GetExRate(ncCulture.ExRates.ExRatePurposes.BuyDocs, OrderCurrency, OrderPartnerID)
                                ' Prices are converted only when the order currency differs from
                                ' the home currency; with Price 10 and exRate 25, the result is
                                ' 250 when Divide is True (multiplied) and 0.4 otherwise.
                                If OrderCurrency <> Culture.Currency.Info.ID Then
                                    If xRate.Divide Then
                                        UnitPrice = Reward.Price * xRate.exRate
                                    Else
                                        UnitPrice = Reward.Price / xRate.exRate
                                    End If

                                End If

                                '   nalezen vhodny produkt, daj ho do donu a zaznamenej cerpanie
                                Dim op As New Documents.Orders.Customer.OrderItem.CreateItemParams(IDOrder, Product.IDProdukt, dQty, UnitPrice, UnitPrice, Reward.DiscountPercent)
                                ' With 10 in stock and dQty 6 the flag is True; with 4 in stock it
                                ' is False.
                                op.DoNotOrder = (Product.QTYAvailable >= dQty) '   ak mam na sklade, neobjednavaj


                                ' The converted UnitPrice is passed as both price arguments
                                ' together with the reward's discount percent; a returned ID that
                                ' is not positive means no exhaustion record is written.
                                OrderItemID = Documents.Orders.Customer.OrderItem.CreateItem(op).OrderItemID
                                If OrderItemID > 0 Then
                                    ' The exhaustion row gets the line total in the home currency, as
                                    ' for the other reward kinds.
                                    ApplyExhaustion(Reward, IDOrder, OrderItemID, dQty, ItemC.QtyAvailabile, Reward.Price * dQty)
                                End If
                            End If

                        Case ItemConditioned.Reward.RewardTypes.ServiceItem '   servisna polozka, strana nakladov, zlava, vernostny bonus

                            Select Case Reward.ServiceItemApplication

                                Case ItemConditioned.Reward.ServiceItemApplications.ApplyItem '   zaúčtovaný ako rovnaká služba na rovnakom texte ako originálna položka
                                    ' Creates a service row at the reward's stored price,
                                    ' unconverted and tagged with the home currency; the recorded
                                    ' total is Price times dQty.
                                    Dim op As New Documents.Orders.Customer.OrderItem.CreateServiceParams(IDOrder, Reward.IDCatalogItem, dQty, Reward.Price, Reward.Price, Culture.Currency.Info.ID, 0)
                                    OrderItemID = Documents.Orders.Customer.OrderItem.CreateService(op)
                                    If OrderItemID > 0 Then ApplyExhaustion(Reward, IDOrder, OrderItemID, dQty, ItemC.QtyAvailabile, Reward.Price * dQty)

                                Case ItemConditioned.Reward.ServiceItemApplications.ApplyAmount '   suma prevedena v MPC
                                    ' Negating DiscountAmount makes the row a deduction: an amount
                                    ' of 20 with dQty 6 gives a unit price of -20 and a recorded
                                    ' total of -120.
                                    Dim op As New Documents.Orders.Customer.OrderItem.CreateServiceParams(IDOrder, Reward.IDCatalogItem, dQty, Reward.DiscountAmount * -1, Reward.DiscountAmount * -1, Culture.Currency.Info.ID, 0)
                                    op.Note = Culture.Translation.Translator.TranslateObject("Akční sleva") & " (" & Culture.Translation.Translator.TranslateObject("akce") & " " & Me.Name & ")"
                                    OrderItemID = Documents.Orders.Customer.OrderItem.CreateService(op)
                                    If OrderItemID > 0 Then ApplyExhaustion(Reward, IDOrder, OrderItemID, dQty, ItemC.QtyAvailabile, Reward.DiscountAmount * -1 * dQty)

                                Case ItemConditioned.Reward.ServiceItemApplications.ApplyPercent '   percento zo vsetkych relevantnych poloziek za akciovu cenu
                                    ' The percentage is taken from the line's related purchased
                                    ' value: 500 at 10 percent gives -50, posted as one unit, so
                                    ' the recorded total is -50 while Qty still records dQty.
                                    Dim ServiceAmount As Double = ItemC.RelatedPurchasedItemsValue / 100 * Reward.DiscountPercent * -1
                                    Dim op As New Documents.Orders.Customer.OrderItem.CreateServiceParams(IDOrder, Reward.IDCatalogItem, 1, ServiceAmount, ServiceAmount, Culture.Currency.Info.ID, 0)
                                    op.Note = Culture.Translation.Translator.TranslateObject("Sleva ve výši") & " " & Reward.DiscountPercent.ToString("#0.00") & " (" & Culture.Translation.Translator.TranslateObject("akce") & " " & Me.Name & ")"
                                    OrderItemID = Documents.Orders.Customer.OrderItem.CreateService(op)
                                    If OrderItemID > 0 Then ApplyExhaustion(Reward, IDOrder, OrderItemID, dQty, ItemC.QtyAvailabile, ServiceAmount)

                            End Select

                    End Select

                Next

            End If

        Next

        ' True is returned whatever happened above; a skipped product or a False from
        ' ApplyExhaustion does not change the result.
        Return True

    End Function

    ''' <summary>
    ''' Vytvori záznam konkrétneho vyčerpania
    ''' </summary>
    ''' <param name="Reward">Odmena s jednovýznamným ID</param>
    ''' <param name="IDOrder">ID dokladu v ktorom bola odmena prijatá</param>
    ''' <param name="IDOrderITem">ID položky dokladu v ktorom bola odmena prijatá</param>
    ''' <param name="Qty">Prijaté množstvo</param>
    ''' <param name="QtyPromoItem">Množstvo položky akcie</param>
    Private Function ApplyExhaustion(Reward As ItemConditioned.Reward, IDOrder As Integer, IDOrderITem As Integer, Qty As Double, QtyPromoItem As Double, TotalAmount As Double) As Boolean

        ' Any failure while building or running the command is logged with this method's identity
        ' and reported as False; the order row the caller already created stays in place.
        Try

            Using SQL As New SQLCommand

                Dim cmd As String = ""
                cmd &= vbNewLine & "UPDATE     SKLAD_Produkty_Akce_SPEC_Cerpani    "
                cmd &= vbNewLine & "SET        Vlozeno = GetDate(), "
                ' The partner comes three Parent levels up from the reward, the promotion ID two
                ' levels up and the Spec ID from the reward's direct parent, so that whole chain
                ' must be populated.
                cmd &= vbNewLine & "           ID_Partner=" & Reward.Parent.Parent.Parent.Params.IDPartner & ","
                cmd &= vbNewLine & "           ID_Akce=" & Reward.Parent.Parent.ID & ", "
                cmd &= vbNewLine & "           ID_Spec=" & Reward.Parent.ID & ", "
                cmd &= vbNewLine & "           ID_RewardItem=" & Reward.ID & ", "
                cmd &= vbNewLine & "           ID_Order=" & IDOrder & ", "
                cmd &= vbNewLine & "           ID_OrderItem=" & IDOrderITem & ", "
                cmd &= vbNewLine & "           Qty=" & Utils.Numeric.ToSQLFormat(Qty) & ", "
                cmd &= vbNewLine & "           QtyPromoItem=" & Utils.Numeric.ToSQLFormat(QtyPromoItem) & ", "
                cmd &= vbNewLine & "           TotalAmount=" & Utils.Numeric.ToSQLFormat(TotalAmount) & ", "
                cmd &= vbNewLine & "           Prijato=1, "
                cmd &= vbNewLine & "           Odmitnuto=0, "
                cmd &= vbNewLine & "           DocasnyZaznam=0 "
                ' AddRow is called while the text is built, and the UPDATE targets the row whose
                ' ID equals its return value, filling every column in one statement.
                cmd &= vbNewLine & "WHERE      ID=" & Database.Table.AddRow("SKLAD_Produkty_Akce_SPEC_Cerpani")

                SQL.CommandText = cmd
                SQL.ExecuteNonQuery()

                Return True
            End Using

        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try

    End Function


End Class
End Namespace
