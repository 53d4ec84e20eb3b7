' Loads, recalculates and saves the price breakdown of a single document line on top of
' NSCore.Documents.DocumentItemBase. The breakdown holds net, VAT-inclusive, discount and VAT
' amounts, each in base and foreign currency. LoadItem first reads the foreign currency and rate
' from the line's owning header. It then reads the prices from PRICES_ItemPriceDetails, or from
' the document line itself when no detail row exists, and in that case calls FinalizeLoadFromItem
' to recompute VAT. SaveItem checks the header currency, may refresh the rate, and writes prices
' to PRICES_ItemPriceDetails and to the document line in one batch wrapped in BEGIN TRAN and
' COMMIT. UpdateDocumentExRate runs LoadItem and SaveItem on one reused instance for every line of
' a document and reports progress through events.
Imports Ixleza.ERP.Errors
Imports System.Math
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Config.Global.Accounting
Imports Ixleza.ERP.Config.Global.Prices
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.SQLClient.Utils
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Prices
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Accounting
Imports Microsoft.Data.SqlClient
Imports System.Threading
Imports Ixleza.ERP.Entities
Imports SQLCommand = Ixleza.ElvaLia.SQLClient.SQLCommand
Imports Currency = Ixleza.ERP.Culture.Currency

Namespace Documents
''' <summary>
''' Extends the core item with database access keyed by a line ID and a PriceDetailItemType. The
''' same fields (iUnitPriceRetail, iExRate, iQuantityNegative and the rest) are filled by LoadItem
''' and read by SaveItem. Callers therefore load before saving. An instance reused for several
''' lines, as UpdateDocumentExRate does, carries nothing over between lines only because LoadItem
''' resets prices and defaults at its start.
''' </summary>
Public Class DocumentItemBase
    Inherits NSCore.Documents.DocumentItemBase
    ''' <summary>
    ''' Set to True by LoadItem's Catch block and back to False at the start of every LoadItem call.
    ''' LoadItem swallows its exceptions, so this flag is the only sign of failure.
    ''' UpdateDocumentExRate checks it after each load.
    ''' </summary>
    Private iLoadFailed As Boolean

    ''' <summary>
    ''' The numeric values are written into SQL as PRICES_ItemPriceDetails.IDType. VB's &amp;
    ''' operator turns an enum into its underlying number, so an Order line is matched with IDType=1
    ''' and an Invoice line with IDType=2. Renumbering these members would detach every stored
    ''' detail row from its line.
    ''' </summary>
    Public Enum PriceDetailItemType
        Order = 1
        Invoice = 2
        DeliveryNote = 3
        SystemBasket = 4
        EshopBasket = 5
    End Enum

#Region "Methods"

    ''' <summary>
    ''' Puts the item into a base-currency state taken from global configuration. Prices are
    ''' cleared, the country models, rate divisor, rounding digits and the three calculation
    ''' behaviours are copied from configuration, and RaiseEvents is called last so listeners see
    ''' the finished defaults. LoadItem calls this before reading anything, so every default here is
    ''' what a line keeps when a later lookup finds no row.
    ''' </summary>
    Public Overrides Sub LoadDefaults()
        Try
            Call ResetPrices()
            iCountryModel = GlobalConfiguration.Localization.DocumentsCountryModel
            iCountryModelV2 = Config.Configuration(Of Config.[Global].Accounting.VAT).O.CountryModelV2
            ' The foreign currency is read back from the base IDCurrencyBase property right after
            ' the field is set, and the rate starts at 1.00. LoadItem replaces both when it finds
            ' a header row.
            iIDCurrencyBase = Currency.Info.ID
            iIDCurrencyForeign = MyBase.IDCurrencyBase
            iExRate = 1.00
            iExRateDivide = Config.Configuration(Of Config.[Global].Currencies.Currency).O.RateDivide
            iRoundDigits = GlobalConfiguration.Localization.CurrencyDigits
            ' The foreign rounding is looked up per currency from the localisation settings. It
            ' has to follow the currency assignment above, and every later change of
            ' iIDCurrencyForeign in this class repeats the lookup.
            iRoundDigitsForeign = GlobalConfiguration.Localization.Digits(iIDCurrencyForeign)
            ' The exchange-rate, VAT-rate and retail-price behaviours come from
            ' CalculationsConfiguration. UpdateDocumentExRate later overrides ExRateBehavior per
            ' call.
            iExRateBehavior = CalculationsConfiguration.ExRateBehavior
            iVatRateBehavior = CalculationsConfiguration.VatRateBehavior
            iRetailPriceBehavior = CalculationsConfiguration.RetailPriceBehavior
            Call RaiseEvents()
        Catch exc As Exception
            Throw exc
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the parameterless overload, except that currency, rate, VAT rate and
    ''' measurement unit come from the caller's Data instead of configuration. The rate divisor,
    ''' rounding and behaviours still come from configuration.
    ''' </summary>
    Public Overrides Sub LoadDefaults(Data As NSCore.Documents.DocumentItemBaseData)
        Try
            Call ResetPrices()
            iCountryModel = GlobalConfiguration.Localization.DocumentsCountryModel
            iCountryModelV2 = Config.Configuration(Of Config.[Global].Accounting.VAT).O.CountryModelV2
            ' Base and foreign currencies and the rate are copied as given, with no check that
            ' they differ. Passing the same currency with a rate of 1 gives a single-currency
            ' item.
            iIDCurrencyBase = Data.IDCurrencyBase
            iIDCurrencyForeign = Data.IDCurrencyForeign
            iExRate = Data.ExRate
            ' The VAT rate goes through the base VATRate property, while the measurement unit on
            ' the next line is written straight to the field.
            MyBase.VATRate = Data.VATRate
            Me.iIDMeasurementUnit = Data.IDMeasurementUnit
            iExRateDivide = Config.Configuration(Of Config.[Global].Currencies.Currency).O.RateDivide
            iRoundDigits = GlobalConfiguration.Localization.CurrencyDigits
            ' Foreign rounding digits follow the currency from Data, not the global default used
            ' by the other overload.
            iRoundDigitsForeign = GlobalConfiguration.Localization.Digits(iIDCurrencyForeign)
            iExRateBehavior = CalculationsConfiguration.ExRateBehavior
            iVatRateBehavior = CalculationsConfiguration.VatRateBehavior
            iRetailPriceBehavior = CalculationsConfiguration.RetailPriceBehavior
            Call RaiseEvents()
        Catch exc As Exception
            Throw exc
        End Try
    End Sub

    ''' <summary>
    ''' Fills this instance with the prices of line ID of the given kind. It runs in three stages:
    ''' reset to defaults, read currency and rate from the owning header, then read the price row.
    ''' On any exception the error is logged, iLoadFailed is set and nothing is rethrown. Fields
    ''' already assigned before the failure keep their values.
    ''' </summary>
    Public Sub LoadItem(ID As Integer, Type As PriceDetailItemType)
        ' SuspendCalculation stays True while dozens of fields are assigned one by one. The
        ' Finally block sets it back to False, even when the load fails.
        MyBase.SuspendCalculation = True
        ' Cleared before the Try, so a failure from an earlier call on the same instance does not
        ' leak into this one.
        iLoadFailed = False
        Try
            Call ResetPrices()
            ' LoadDefaults also resets prices and raises events. After these two calls the
            ' currency is base, the rate is 1.00, and the VAT rate and measurement unit are
            ' whatever the base class holds.
            Call LoadDefaults()
            Using CMD As New SQLCommand
                Dim DR As SqlDataReader = Nothing
                ' Declared as Nothing, which for Boolean is False. It only becomes True when the
                ' fallback branch of the price query returns a row.
                Dim NeedsFinalization As Boolean = Nothing
                'Get Document Currency
                Select Case Type
                    ' Order lines: the line's ID_Objednavka leads to the OBJEDNAVKY header, whose
                    ' ID_MenaCizi and Kurz become the foreign currency and rate. A missing header
                    ' ID comes back as -1, no header row is read, and the defaults from
                    ' LoadDefaults stay.
                    Case PriceDetailItemType.Order
                        Dim IDOrder As Integer
                        CMD.CommandText = "SELECT  isnull(ID_Objednavka,-1) as IDDocument FROM OBJEDNAVKY_Polozky with (nolock) WHERE ID=" & ID
                        IDOrder = CMD.ScalarInt32
                        CMD.CommandText = "
SELECT  isnull(ID_MenaCizi,-1) as ID_Mena_Cizi , isnull(Kurz,1.0000) as Kurz FROM OBJEDNAVKY with (nolock) WHERE ID=" & IDOrder
                        DR = CMD.ExecuteReader
                        If DR.Read Then
                            ' The header's currency ID is cast straight to the currency enum. A
                            ' header with a null currency yields -1 through isnull.
                            iIDCurrencyForeign = CType(DR("ID_Mena_Cizi"), NSCore.Culture.Currencies)
                            iExRate = CType(DR("Kurz"), Double)
                            iRoundDigitsForeign = GlobalConfiguration.Localization.Digits(iIDCurrencyForeign)
                        End If
                        DR.Close()
                    ' Delivery-note lines can hang under a DOKLADY header through ID_Doklad or
                    ' under a DOKLADY_Prijemky record through ID_Prijemka, so both IDs are
                    ' fetched.
                    Case PriceDetailItemType.DeliveryNote
                        Dim IDDeliveryNote, IDAcceptanceRecord As Integer
                        CMD.CommandText = "SELECT  isnull(ID_Doklad,-1) as IDDocument FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID
                        IDDeliveryNote = CMD.ScalarInt32
                        CMD.CommandText = "SELECT  isnull(ID_Prijemka,-1) as IDDocument FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID
                        IDAcceptanceRecord = CMD.ScalarInt32
                        ' ID_Doklad wins when it is positive, and the rate then comes from the
                        ' Kurz2 column. Example: ID_Doklad is null, so it comes back as -1 and
                        ' this test fails. The currency and Kurz are then taken from
                        ' DOKLADY_Prijemky using the ID_Prijemka value.
                        If IDDeliveryNote > 0 Then
                            CMD.CommandText = "
SELECT  isnull(ID_Mena_Cizi,-1) as ID_Mena_Cizi , isnull(Kurz2,1.0000) as Kurz FROM DOKLADY with (nolock) WHERE ID=" & IDDeliveryNote
                            DR = CMD.ExecuteReader
                            If DR.Read Then
                                iIDCurrencyForeign = CType(DR("ID_Mena_Cizi"), NSCore.Culture.Currencies)
                                iExRate = CType(DR("Kurz"), Double)
                                iRoundDigitsForeign = GlobalConfiguration.Localization.Digits(iIDCurrencyForeign)
                            End If
                            DR.Close()
                        Else
                            ' Reached when the line has no positive ID_Doklad. If ID_Prijemka is
                            ' also null, the query runs with -1, finds no row, and the defaults
                            ' stay.
                            CMD.CommandText = "
SELECT  isnull(ID_Mena_Cizi,-1) as ID_Mena_Cizi , isnull(Kurz,1.0000) as Kurz FROM DOKLADY_Prijemky with (nolock) WHERE ID=" & IDAcceptanceRecord
                            DR = CMD.ExecuteReader
                            If DR.Read Then
                                iIDCurrencyForeign = CType(DR("ID_Mena_Cizi"), NSCore.Culture.Currencies)
                                iExRate = CType(DR("Kurz"), Double)
                                iRoundDigitsForeign = GlobalConfiguration.Localization.Digits(iIDCurrencyForeign)
                            End If
                            DR.Close()
                        End If

                    ' Invoice lines always read the DOKLADY header through ID_Doklad, taking the
                    ' rate from Kurz2 as the delivery-note path does.
                    Case PriceDetailItemType.Invoice
                        Dim IDInvoice As Integer
                        CMD.CommandText = "SELECT  isnull(ID_Doklad,-1) as IDDocument FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID
                        IDInvoice = CMD.ScalarInt32(-1)
                        CMD.CommandText = "SELECT  isnull(ID_Mena_Cizi,-1) as ID_Mena_Cizi , isnull(Kurz2,1.0000) as Kurz FROM DOKLADY with (nolock) WHERE ID=" & IDInvoice
                        DR = CMD.ExecuteReader
                        If DR.Read Then
                            iIDCurrencyForeign = CType(DR("ID_Mena_Cizi"), NSCore.Culture.Currencies)
                            iExRate = CType(DR("Kurz"), Double)
                            iRoundDigitsForeign = GlobalConfiguration.Localization.Digits(iIDCurrencyForeign)
                        End If
                        DR.Close()
                    ' Basket types read no header, so they keep the base currency and the 1.00
                    ' rate set by LoadDefaults.
                    Case PriceDetailItemType.SystemBasket

                    Case PriceDetailItemType.EshopBasket

                End Select

                ' The price query is built as a single T-SQL batch: IF EXISTS on the detail row,
                ' otherwise a document-specific fallback. Both branches return identically named
                ' columns, so one reading block below serves both.
                CMD.CommandText = ""

                CMD.CommandText += vbCrLf & "IF EXISTS (SELECT * FROM PRICES_ItemPriceDetails WHERE IDType=" & Type & " AND IDItem=" & ID & ") "
                CMD.CommandText += vbCrLf & "BEGIN "
                ' The constant 0 marks a row that already holds a complete breakdown, so
                ' FinalizeLoadFromItem is skipped for it.
                CMD.CommandText += vbCrLf & "SELECT  0 as NeedsFinalization, "
                CMD.CommandText += vbCrLf & "        Qty,"
                CMD.CommandText += vbCrLf & "        VATRate,"
                CMD.CommandText += vbCrLf & "        ExRate,"
                CMD.CommandText += vbCrLf & "        DiscountPercent,"
                CMD.CommandText += vbCrLf & "        UnitPriceRetail, "
                CMD.CommandText += vbCrLf & "        UnitPriceRetailIncVAT, "
                CMD.CommandText += vbCrLf & "        UnitPriceCustomer, "
                CMD.CommandText += vbCrLf & "        UnitPriceCustomerIncVAT, "
                CMD.CommandText += vbCrLf & "        UnitDiscountValue, "
                CMD.CommandText += vbCrLf & "        UnitDiscountValueIncVAT, "
                CMD.CommandText += vbCrLf & "        TotalPriceRetail, "
                CMD.CommandText += vbCrLf & "        TotalPriceRetailIncVAT, "
                CMD.CommandText += vbCrLf & "        TotalPriceCustomer, "
                CMD.CommandText += vbCrLf & "        TotalPriceCustomerIncVAT, "
                CMD.CommandText += vbCrLf & "        TotalDiscountValue, "
                CMD.CommandText += vbCrLf & "        TotalDiscountValueIncVAT, "
                CMD.CommandText += vbCrLf & "        UnitPriceRetailForeign, "
                CMD.CommandText += vbCrLf & "        UnitPriceRetailIncVATForeign, "
                CMD.CommandText += vbCrLf & "        UnitPriceCustomerForeign, "
                CMD.CommandText += vbCrLf & "        UnitPriceCustomerIncVATForeign, "
                CMD.CommandText += vbCrLf & "        UnitDiscountValueForeign, "
                CMD.CommandText += vbCrLf & "        UnitDiscountValueIncVATForeign, "
                CMD.CommandText += vbCrLf & "        TotalPriceRetailForeign, "
                CMD.CommandText += vbCrLf & "        TotalPriceRetailIncVATForeign, "
                CMD.CommandText += vbCrLf & "        TotalPriceCustomerForeign, "
                CMD.CommandText += vbCrLf & "        TotalPriceCustomerIncVATForeign, "
                CMD.CommandText += vbCrLf & "        TotalDiscountValueForeign, "
                CMD.CommandText += vbCrLf & "        TotalDiscountValueIncVATForeign, "
                CMD.CommandText += vbCrLf & "        VATUnitPriceRetail, "
                CMD.CommandText += vbCrLf & "        VATUnitPriceCustomer, "
                CMD.CommandText += vbCrLf & "        VATUnitDiscountValue, "
                CMD.CommandText += vbCrLf & "        VATTotalPriceRetail, "
                CMD.CommandText += vbCrLf & "        VATTotalPriceCustomer, "
                CMD.CommandText += vbCrLf & "        VATTotalDiscountValue, "
                CMD.CommandText += vbCrLf & "        VATUnitPriceRetailForeign, "
                CMD.CommandText += vbCrLf & "        VATUnitPriceCustomerForeign, "
                CMD.CommandText += vbCrLf & "        VATUnitDiscountValueForeign, "
                CMD.CommandText += vbCrLf & "        VATTotalPriceRetailForeign, "
                CMD.CommandText += vbCrLf & "        VATTotalPriceCustomerForeign, "
                CMD.CommandText += vbCrLf & "        VATTotalDiscountValueForeign, "
                CMD.CommandText += vbCrLf & "        UnitPurchasePrice, "
                CMD.CommandText += vbCrLf & "        IDMeasurmentUnit "
                CMD.CommandText += vbCrLf & "FROM    PRICES_ItemPriceDetails with (nolock) "
                CMD.CommandText += vbCrLf & "WHERE   IDType=" & Type & " AND IDItem=" & ID
                CMD.CommandText += vbCrLf & "END "
                CMD.CommandText += vbCrLf & "ELSE "
                CMD.CommandText += vbCrLf & "BEGIN "
                ' Fallback used when no detail row exists yet. The columns come from the document
                ' line itself, and every amount the line table does not hold is returned as a
                ' literal 0.00 under the expected name. The constant 1 tells the reader below to
                ' recompute through FinalizeLoadFromItem.
                Select Case Type
                    ' Order fallback: Mnozstvi becomes Qty, and the purchase price is taken from
                    ' SKLAD_Produkty.Cena_Nakupni through a LEFT JOIN. A line without a matching
                    ' product therefore gets 0.00 instead of dropping out.
                    Case PriceDetailItemType.Order
                        CMD.CommandText += vbCrLf & "SELECT  1 as NeedsFinalization, "
                        CMD.CommandText += vbCrLf & "        isnull(Mnozstvi,0.0000) as Qty,"
                        ' Order lines carry no VAT rate column here. The value of
                        ' Accounting.VATRate.DPHSazbaZakladni is written into the SQL text as a
                        ' literal, so every order line loaded this way starts with that rate.
                        CMD.CommandText += vbCrLf & "        " & Numeric.ToSQLFormat(Accounting.VATRate.DPHSazbaZakladni) & " as VATRate,"
                        ' The rate is embedded as a literal from the header rate read above.
                        CMD.CommandText += vbCrLf & "        " & iExRate.ToSQLFormat() & " as ExRate,"
                        CMD.CommandText += vbCrLf & "        isnull(Sleva_Procenta,0.0000) as DiscountPercent,"
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ,0.00) as                 UnitPriceRetail, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitPriceRetailIncVAT, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ_PoSleve,0.00) as         UnitPriceCustomer, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ_PoSleve_sDPH,0.00) as    UnitPriceCustomerIncVAT, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitDiscountValue, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitDiscountValueIncVAT, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_Celkem,0.00) as             TotalPriceRetail, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalPriceRetailIncVAT, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_Celkem_PoSleve, 0.00) as    TotalPriceCustomer, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_Celkem_PoSleve_sDPH, 0.00) as TotalPriceCustomerIncVAT, "
                        CMD.CommandText += vbCrLf & "        isnull(Sleva_Castka,0.00) as            TotalDiscountValue, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalDiscountValueIncVAT, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ_Cizi,0.00) as            UnitPriceRetailForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitPriceRetailIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ_PoSleve_Cizi,0.00) as                                 UnitPriceCustomerForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitPriceCustomerIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitDiscountValueForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitDiscountValueIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_Celkem_Cizi,0.00) as        TotalPriceRetailForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalPriceRetailIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_Celkem_PoSleve_Cizi,0.00) as TotalPriceCustomerForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalPriceCustomerIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        isnull(Sleva_Castka_Cizi,0.00) as       TotalDiscountValueForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalDiscountValueIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATUnitPriceRetail, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ_DPH,0.00) as             VATUnitPriceCustomer, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATUnitDiscountValue, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalPriceRetail, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalPriceCustomer, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalDiscountValue, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATUnitPriceRetailForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATUnitPriceCustomerForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATUnitDiscountValueForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalPriceRetailForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalPriceCustomerForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalDiscountValueForeign, "
                        CMD.CommandText += vbCrLf & "        isnull(Produkty.Cena_Nakupni, 0.00) as  UnitPurchasePrice, "
                        CMD.CommandText += vbCrLf & "        isnull(ID_MJednotka,-1) as              IDMeasurmentUnit "
                        CMD.CommandText += vbCrLf & "FROM    OBJEDNAVKY_Polozky Items with (nolock) "
                        CMD.CommandText += vbCrLf & "        LEFT JOIN SKLAD_Produkty Produkty with (nolock) ON Produkty.ID=Items.ID_Produkt "
                        CMD.CommandText += vbCrLf & "WHERE   Items.ID=" & ID
                    ' Delivery notes and invoices share one fallback read from DOKLADY_Polozky.
                    ' The line's own DPHSazba and Kurz are used here, unlike the order branch,
                    ' which takes its rate from the header. The purchase price comes from
                    ' Cena_MJ_Nakupni on the line itself.
                    Case PriceDetailItemType.DeliveryNote, PriceDetailItemType.Invoice
                        CMD.CommandText += vbCrLf & "SELECT  1 as NeedsFinalization, "
                        CMD.CommandText += vbCrLf & "        isnull(Mnozstvi_Vydej,0.0000) as Qty,"
                        ' DPHSazba is read without isnull. A null stays DBNull, which ToString
                        ' turns into an empty string that CDbl cannot convert. The exception then
                        ' ends the load through the Catch block.
                        CMD.CommandText += vbCrLf & "        DPHSazba as VATRate,"
                        CMD.CommandText += vbCrLf & "        isnull(Kurz,1.0000) as ExRate,"
                        CMD.CommandText += vbCrLf & "        isnull(Sleva_Procenta,0.0000) as DiscountPercent,"
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ,0.00) as                 UnitPriceRetail, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitPriceRetailIncVAT, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ_PoSleve,0.00) as         UnitPriceCustomer, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitPriceCustomerIncVAT, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitDiscountValue, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitDiscountValueIncVAT, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_Celkem,0.00) as             TotalPriceRetail, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalPriceRetailIncVAT, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_Celkem_PoSleve, 0.00) as    TotalPriceCustomer, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalPriceCustomerIncVAT, "
                        CMD.CommandText += vbCrLf & "        isnull(Sleva_Castka,0.00) as            TotalDiscountValue, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalDiscountValueIncVAT, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ_Cizi,0.00) as            UnitPriceRetailForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitPriceRetailIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ_PoSleve_Cizi,0.00) as                                 UnitPriceCustomerForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitPriceCustomerIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitDiscountValueForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 UnitDiscountValueIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_Celkem_Cizi,0.00) as        TotalPriceRetailForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalPriceRetailIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_Celkem_PoSleve_Cizi,0.00) as TotalPriceCustomerForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalPriceCustomerIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        isnull(Sleva_Castka_Cizi,0.00) as       TotalDiscountValueForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 TotalDiscountValueIncVATForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATUnitPriceRetail, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ_DPH,0.00) as             VATUnitPriceCustomer, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATUnitDiscountValue, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalPriceRetail, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalPriceCustomer, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalDiscountValue, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATUnitPriceRetailForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATUnitPriceCustomerForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATUnitDiscountValueForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalPriceRetailForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalPriceCustomerForeign, "
                        CMD.CommandText += vbCrLf & "        0.00 as                                 VATTotalDiscountValueForeign, "
                        CMD.CommandText += vbCrLf & "        isnull(Cena_MJ_Nakupni,0.00) as         UnitPurchasePrice, "
                        CMD.CommandText += vbCrLf & "        isnull(ID_MJednotka,-1) as              IDMeasurmentUnit "
                        CMD.CommandText += vbCrLf & "FROM    DOKLADY_Polozky with (nolock) "
                        CMD.CommandText += vbCrLf & "WHERE   ID=" & ID
                End Select
                ' Closes the ELSE block. For the three document types the batch always produces
                ' exactly one SELECT, so the single DR.Read below covers both outcomes.
                CMD.CommandText += vbCrLf & "END "

                ' Reset here so that a query returning no row at all leaves the flag False and
                ' skips finalisation.
                NeedsFinalization = False

                DR = CMD.ExecuteReader
                ' When no row comes back, every price field keeps the zero left by ResetPrices,
                ' and only RaiseEvents runs afterwards.
                If DR.Read Then

                    ' The column holds 0 or 1. It is turned into text, then into an integer, then
                    ' into a Boolean, so "1" becomes True.
                    NeedsFinalization = CBool(CInt(DR("NeedsFinalization").ToString))

                    ' Purchase price goes straight into the field, with no sign factor applied.
                    ' SaveItem later writes it back as an absolute value.
                    Me.iUnitPurchasePrice = CDbl(DR("UnitPurchasePrice").ToString)
                    ' The measurement unit is -1 when the line has none, through isnull in both
                    ' query branches. The detail-table column is spelled IDMeasurmentUnit, and the
                    ' alias must keep that spelling.
                    MyBase.IDMeasurementUnit = CInt(DR("IDMeasurmentUnit").ToString)

                    ' Quantity is assigned through the base property before any price. The sign
                    ' factor on the lines below reads iQuantityNegative only after this
                    ' assignment.
                    MyBase.Quantity = CDbl(DR("Qty").ToString)
                    MyBase.iVATRate = CDbl(DR("VATRate").ToString)
                    ' The row's rate replaces the header rate read earlier. For order fallback
                    ' rows it is the same header value, embedded in the SQL as a literal. For
                    ' delivery notes and invoices it is the line's own Kurz, which may differ from
                    ' the header's Kurz2.
                    iExRate = CDbl(DR("ExRate").ToString)

                    ' Every amount read from here on is multiplied by -1 when iQuantityNegative is
                    ' set, and SaveItem multiplies by the same factor when writing. A value
                    ' therefore makes the round trip unchanged. Example: a stored UnitPriceRetail
                    ' of 100.00 on a negative-quantity line loads as -100.00 and is saved again as
                    ' 100.00.
                    iDiscountPercent = CDbl(DR("DiscountPercent").ToString) * If(iQuantityNegative, -1, 1)

                    ' The 24 price columns are the unit and total amounts for retail, customer and
                    ' discount, each net and including VAT, in base and in foreign currency. They
                    ' map one to one onto fields of the same name.
                    iUnitPriceRetail = CDbl(DR("UnitPriceRetail").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitPriceRetailIncVAT = CDbl(DR("UnitPriceRetailIncVAT").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitPriceCustomer = CDbl(DR("UnitPriceCustomer").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitPriceCustomerIncVAT = CDbl(DR("UnitPriceCustomerIncVAT").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitDiscountValue = CDbl(DR("UnitDiscountValue").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitDiscountValueIncVAT = CDbl(DR("UnitDiscountValueIncVAT").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalPriceRetail = CDbl(DR("TotalPriceRetail").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalPriceRetailIncVAT = CDbl(DR("TotalPriceRetailIncVAT").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalPriceCustomer = CDbl(DR("TotalPriceCustomer").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalPriceCustomerIncVAT = CDbl(DR("TotalPriceCustomerIncVAT").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalDiscountValue = CDbl(DR("TotalDiscountValue").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalDiscountValueIncVAT = CDbl(DR("TotalDiscountValueIncVAT").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitPriceRetailForeign = CDbl(DR("UnitPriceRetailForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitPriceRetailIncVATForeign = CDbl(DR("UnitPriceRetailIncVATForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitPriceCustomerForeign = CDbl(DR("UnitPriceCustomerForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitPriceCustomerIncVATForeign = CDbl(DR("UnitPriceCustomerIncVATForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitDiscountValueForeign = CDbl(DR("UnitDiscountValueForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iUnitDiscountValueIncVATForeign = CDbl(DR("UnitDiscountValueIncVATForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalPriceRetailForeign = CDbl(DR("TotalPriceRetailForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalPriceRetailIncVATForeign = CDbl(DR("TotalPriceRetailIncVATForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalPriceCustomerForeign = CDbl(DR("TotalPriceCustomerForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalPriceCustomerIncVATForeign = CDbl(DR("TotalPriceCustomerIncVATForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalDiscountValueForeign = CDbl(DR("TotalDiscountValueForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iTotalDiscountValueIncVATForeign = CDbl(DR("TotalDiscountValueIncVATForeign").ToString) * If(iQuantityNegative, -1, 1)

                    ' The 12 VAT-amount columns follow the same layout and the same sign rule. In
                    ' the fallback branches only VATUnitPriceCustomer is read from the line; the
                    ' others arrive as 0.00.
                    iVATUnitPriceRetail = CDbl(DR("VATUnitPriceRetail").ToString) * If(iQuantityNegative, -1, 1)
                    iVATUnitPriceCustomer = CDbl(DR("VATUnitPriceCustomer").ToString) * If(iQuantityNegative, -1, 1)
                    iVATUnitDiscountValue = CDbl(DR("VATUnitDiscountValue").ToString) * If(iQuantityNegative, -1, 1)
                    iVATTotalPriceRetail = CDbl(DR("VATTotalPriceRetail").ToString) * If(iQuantityNegative, -1, 1)
                    iVATTotalPriceCustomer = CDbl(DR("VATTotalPriceCustomer").ToString) * If(iQuantityNegative, -1, 1)
                    iVATTotalDiscountValue = CDbl(DR("VATTotalDiscountValue").ToString) * If(iQuantityNegative, -1, 1)
                    iVATUnitPriceRetailForeign = CDbl(DR("VATUnitPriceRetailForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iVATUnitPriceCustomerForeign = CDbl(DR("VATUnitPriceCustomerForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iVATUnitDiscountValueForeign = CDbl(DR("VATUnitDiscountValueForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iVATTotalPriceRetailForeign = CDbl(DR("VATTotalPriceRetailForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iVATTotalPriceCustomerForeign = CDbl(DR("VATTotalPriceCustomerForeign").ToString) * If(iQuantityNegative, -1, 1)
                    iVATTotalDiscountValueForeign = CDbl(DR("VATTotalDiscountValueForeign").ToString) * If(iQuantityNegative, -1, 1)
                End If
                ' The reader is closed before finalisation and before RaiseEvents, so the next
                ' command on CMD can run.
                DR.Close()

                ' Only fallback rows are finalised. A detail row is taken as stored, including its
                ' VAT columns, with no recalculation.
                If NeedsFinalization = True Then
                    Call Me.FinalizeLoadFromItem()
                End If

                ' Raised once after all fields are set, still inside the suspended state. The
                ' Finally block then lifts SuspendCalculation.
                Call RaiseEvents()
            End Using
        Catch exc As Exception
            ' The error is logged with the current method and not rethrown. Callers must test
            ' iLoadFailed, which only this class can read.
            Call Logger.LogEx(exc, Reflection.MethodBase.GetCurrentMethod)
            iLoadFailed = True
        Finally
            MyBase.SuspendCalculation = False
        End Try
    End Sub

    ''' <summary>
    ''' Loads each ID into its own new instance and returns them keyed by ID in ascending order. A
    ''' failed load still produces an entry, because LoadItem never throws. An ID listed twice makes
    ''' SortedList.Add throw ArgumentException, ending the whole call.
    ''' </summary>
    Public Shared Function LoadItems(IDs As List(Of Integer), Type As PriceDetailItemType) As SortedList(Of Integer, DocumentItemBase)
        Dim Result As New SortedList(Of Integer, DocumentItemBase)
        For Each ID As Integer In IDs
            Dim DataItem As New DocumentItemBase()
            DataItem.LoadItem(ID, Type)
            Result.Add(ID, DataItem)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Writes this instance's prices for line ID. The steps are: verify that the owning header's
    ''' currency equals IDCurrencyForeign, possibly refresh the rate from that header, then run one
    ''' batch that upserts PRICES_ItemPriceDetails and updates the document line. Any exception,
    ''' including a currency mismatch, is rethrown to the caller.
    ''' </summary>
    Public Sub SaveItem(ID As Integer, Type As PriceDetailItemType)
        Try
            Using CMD As New SQLCommand
                Dim DR As SqlDataReader = Nothing
                Select Case Type
                    ' The currency check appends to an empty CommandText. Each branch looks up the
                    ' header through the line in a single subquery and compares the result with
                    ' IDCurrencyForeign. A missing header gives -1, which fails the check unless
                    ' the item's foreign currency is also -1.
                    Case PriceDetailItemType.Order
                        'Check Currency
                        CMD.CommandText += vbCrLf & "SELECT  isnull(ID_MenaCizi,-1) FROM OBJEDNAVKY with (nolock) WHERE ID=(SELECT ID_Objednavka FROM OBJEDNAVKY_Polozky with (nolock) WHERE ID=" & ID & ") "
                        If CMD.ScalarInt32 <> IDCurrencyForeign Then
                            Throw New Exception("The target document currency does not equal to the item currency")
                        End If
                    ' The delivery-note check reads the currency from DOKLADY_Prijemky through
                    ' ID_Prijemka only, not from DOKLADY as LoadItem does when ID_Doklad is
                    ' positive.
                    Case PriceDetailItemType.DeliveryNote
                        'Check Currency
                        CMD.CommandText += vbCrLf & "SELECT  isnull(ID_Mena_Cizi,-1) FROM DOKLADY_Prijemky with (nolock) WHERE ID=(SELECT ID_Prijemka FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID & ") "
                        If CMD.ScalarInt32 <> IDCurrencyForeign Then
                            Throw New Exception("The target document currency does not equal to the item currency")
                        End If
                    Case PriceDetailItemType.Invoice
                        'Check Currency
                        CMD.CommandText += vbCrLf & "SELECT  isnull(ID_Mena_Cizi,-1) FROM DOKLADY with (nolock) WHERE ID=(SELECT ID_Doklad FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID & ") "
                        If CMD.ScalarInt32 <> IDCurrencyForeign Then
                            Throw New Exception("The target document currency does not equal to the item currency")
                        End If
                    ' For basket lines, ID is the SKLAD_Kosik row itself and its ID_Mena is
                    ' compared. EshopBasket lines have no check.
                    Case PriceDetailItemType.SystemBasket
                        'Check Currency
                        CMD.CommandText += vbCrLf & "SELECT  isnull(ID_Mena,-1) FROM SKLAD_Kosik with (nolock) WHERE ID=" & ID & " "
                        If CMD.ScalarInt32 <> IDCurrencyForeign Then
                            Throw New Exception("The target document currency does not equal to the item currency")
                        End If
                End Select

                'Obtain lastest Exrate IF different currencies ONLY
                If IDCurrencyBase <> IDCurrencyForeign And ExRate <> 1 Then
                    ' Runs only when the base and foreign currencies differ and the current rate
                    ' is not 1. It starts from 1.00 and replaces that with the header rate, using
                    ' the same table and column choices as LoadItem. A header that is not found
                    ' therefore leaves 1.00.
                    Dim UpdatedExRate As Double
                    UpdatedExRate = 1.00
                    Select Case Type
                        Case PriceDetailItemType.Order
                            Dim IDOrder As Integer
                            CMD.CommandText = "SELECT  isnull(ID_Objednavka,-1) as IDDocument FROM OBJEDNAVKY_Polozky with (nolock) WHERE ID=" & ID
                            IDOrder = CMD.ScalarInt32
                            CMD.CommandText = "
SELECT  isnull(ID_MenaCizi,-1) as ID_Mena_Cizi , isnull(Kurz,1.0000) as Kurz FROM OBJEDNAVKY with (nolock) WHERE ID=" & IDOrder
                            DR = CMD.ExecuteReader
                            If DR.Read Then
                                UpdatedExRate = CType(DR("Kurz"), Double)
                            End If
                            DR.Close()
                        Case PriceDetailItemType.DeliveryNote
                            Dim IDDeliveryNote, IDAcceptanceRecord As Integer
                            CMD.CommandText = "SELECT  isnull(ID_Doklad,-1) as IDDocument FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID
                            IDDeliveryNote = CMD.ScalarInt32
                            CMD.CommandText = "SELECT  isnull(ID_Prijemka,-1) as IDDocument FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID
                            IDAcceptanceRecord = CMD.ScalarInt32
                            If IDDeliveryNote > 0 Then
                                CMD.CommandText = "
SELECT  isnull(ID_Mena_Cizi,-1) as ID_Mena_Cizi , isnull(Kurz2,1.0000) as Kurz FROM DOKLADY with (nolock) WHERE ID=" & IDDeliveryNote
                                DR = CMD.ExecuteReader
                                If DR.Read Then
                                    UpdatedExRate = CType(DR("Kurz"), Double)
                                End If
                                DR.Close()
                            Else
                                CMD.CommandText = "
SELECT  isnull(ID_Mena_Cizi,-1) as ID_Mena_Cizi , isnull(Kurz,1.0000) as Kurz FROM DOKLADY_Prijemky with (nolock) WHERE ID=" & IDAcceptanceRecord
                                DR = CMD.ExecuteReader
                                If DR.Read Then
                                    UpdatedExRate = CType(DR("Kurz"), Double)
                                End If
                                DR.Close()
                            End If

                        Case PriceDetailItemType.Invoice
                            Dim IDInvoice As Integer
                            CMD.CommandText = "SELECT  isnull(ID_Doklad,-1) as IDDocument FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID
                            IDInvoice = CMD.ScalarInt32
                            CMD.CommandText = "SELECT  isnull(ID_Mena_Cizi,-1) as ID_Mena_Cizi , isnull(Kurz2,1.0000) as Kurz FROM DOKLADY with (nolock) WHERE ID=" & IDInvoice
                            DR = CMD.ExecuteReader
                            If DR.Read Then
                                UpdatedExRate = CType(DR("Kurz"), Double)
                            End If
                            DR.Close()
                        ' Basket rows keep their own Kurz. ExecuteScalar's result is cast to
                        ' Double, and isnull turns a null into 1.00.
                        Case PriceDetailItemType.SystemBasket
                            CMD.CommandText = "SELECT  isnull(Kurz,1.00) FROM SKLAD_Kosik with (nolock) WHERE ID=" & ID
                            UpdatedExRate = CType(CMD.ExecuteScalar, Double)
                        Case PriceDetailItemType.EshopBasket
                    End Select
                    ' The rate is assigned through the ExRate property, not the field, and only
                    ' when the header value differs. An unchanged rate avoids another pass through
                    ' the base setter.
                    If UpdatedExRate <> ExRate Then
                        ExRate = UpdatedExRate
                    End If
                End If

                ' From here CommandText is rebuilt as one batch. The detail row is inserted if
                ' missing, then all its columns are updated, then the document-specific line table
                ' is updated, with COMMIT at the end. The SELECT used for the currency check is
                ' not part of it.
                CMD.CommandText = ""
                CMD.CommandText += vbCrLf & "BEGIN TRAN "
                CMD.CommandText += vbCrLf & "IF NOT EXISTS (SELECT * FROM PRICES_ItemPriceDetails WHERE IDType=" & Type & " AND IDItem=" & ID & ") "
                CMD.CommandText += vbCrLf & "BEGIN "
                CMD.CommandText += vbCrLf & "    INSERT INTO PRICES_ItemPriceDetails (IDType,IDItem) SELECT " & Type & " ," & ID & " "
                CMD.CommandText += vbCrLf & "END "

                CMD.CommandText += vbCrLf & "UPDATE   PRICES_ItemPriceDetails "
                ' Quantity is written as is, while every amount below is multiplied by -1 when
                ' iQuantityNegative is set. This mirrors the factor applied in LoadItem.
                CMD.CommandText += vbCrLf & "SET     Qty = " & Me.Quantity.ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        ExRate = " & iExRate.ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATRate = " & iVATRate.ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        DiscountPercent = " & (iDiscountPercent * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitPriceRetail = " & (iUnitPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitPriceRetailIncVAT = " & (iUnitPriceRetailIncVAT * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitPriceCustomer = " & (iUnitPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitPriceCustomerIncVAT = " & (iUnitPriceCustomerIncVAT * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitDiscountValue = " & (iUnitDiscountValue * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitDiscountValueIncVAT = " & (iUnitDiscountValueIncVAT * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalPriceRetail = " & (iTotalPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalPriceRetailIncVAT = " & (iTotalPriceRetailIncVAT * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalPriceCustomer = " & (iTotalPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalPriceCustomerIncVAT = " & (iTotalPriceCustomerIncVAT * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalDiscountValue = " & (iTotalDiscountValue * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalDiscountValueIncVAT = " & (iTotalDiscountValueIncVAT * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitPriceRetailForeign = " & (iUnitPriceRetailForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitPriceRetailIncVATForeign = " & (iUnitPriceRetailIncVATForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitPriceCustomerForeign = " & (iUnitPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitPriceCustomerIncVATForeign = " & (iUnitPriceCustomerIncVATForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitDiscountValueForeign = " & (iUnitDiscountValueForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        UnitDiscountValueIncVATForeign = " & (iUnitDiscountValueIncVATForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalPriceRetailForeign = " & (iTotalPriceRetailForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalPriceRetailIncVATForeign = " & (iTotalPriceRetailIncVATForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalPriceCustomerForeign = " & (iTotalPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalPriceCustomerIncVATForeign = " & (iTotalPriceCustomerIncVATForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalDiscountValueForeign = " & (iTotalDiscountValueForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        TotalDiscountValueIncVATForeign = " & (iTotalDiscountValueIncVATForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATUnitPriceRetail = " & (iVATUnitPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATUnitPriceCustomer = " & (iVATUnitPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATUnitDiscountValue = " & (iVATUnitDiscountValue * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATTotalPriceRetail = " & (iVATTotalPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATTotalPriceCustomer = " & (iVATTotalPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATTotalDiscountValue = " & (iVATTotalDiscountValue * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATUnitPriceRetailForeign = " & (iVATUnitPriceRetailForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATUnitPriceCustomerForeign = " & (iVATUnitPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATUnitDiscountValueForeign = " & (iVATUnitDiscountValueForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATTotalPriceRetailForeign = " & (iVATTotalPriceRetailForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATTotalPriceCustomerForeign = " & (iVATTotalPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & ","
                CMD.CommandText += vbCrLf & "        VATTotalDiscountValueForeign = " & (iVATTotalDiscountValueForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat() & " "
                ' Purchase-price source. For negative-quantity lines, and for any type other than
                ' delivery note or invoice, the absolute value of iUnitPurchasePrice is written,
                ' so -12.50 is stored as 12.50. Positive delivery-note and invoice lines instead
                ' copy Cena_MJ_Nakupni from their DOKLADY_Polozky row within the same batch, and
                ' 0.00 when it is null.
                If QuantityNegative Or (Not Type = PriceDetailItemType.DeliveryNote And Not Type = PriceDetailItemType.Invoice) Then
                    CMD.CommandText += vbCrLf & "    , UnitPurchasePrice=" & Math.Abs(iUnitPurchasePrice).ToSQLFormat() & "  "
                Else
                    CMD.CommandText += vbCrLf & "    , UnitPurchasePrice=isnull((SELECT Cena_MJ_Nakupni FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID & "),0.00)  "
                End If
                ' The measurement unit is written without a sign rule. The -1 loaded for lines
                ' without a unit is stored back as -1.
                CMD.CommandText += vbCrLf & "        ,IDMeasurmentUnit = " & IDMeasurementUnit & " "
                CMD.CommandText += vbCrLf & "WHERE   IDType=" & Type & " AND IDItem=" & ID & " "

                Select Case Type
                    ' Order lines get quantity, discount percent, retail and customer prices,
                    ' totals, discount amounts and the rate written back to OBJEDNAVKY_Polozky.
                    ' The only VAT column written is Cena_MJ_DPH, which takes
                    ' VATUnitPriceCustomer. The iExRate field becomes Kurz.
                    Case PriceDetailItemType.Order
                        CMD.CommandText += vbCrLf & "UPDATE      OBJEDNAVKY_Polozky "
                        CMD.CommandText += vbCrLf & "SET         Sleva_Procenta=" & (iDiscountPercent * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Mnozstvi=" & Me.Quantity.ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ=" & (iUnitPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_Cizi=" & (iUnitPriceRetailForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem=" & (iTotalPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_Cizi=" & (iTotalPriceRetailForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_DPH=" & (iVATUnitPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_PoSleve=" & (iUnitPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_PoSleve_Cizi=" & (iUnitPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_PoSleve=" & (iTotalPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_PoSleve_Cizi=" & (iTotalPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Sleva_Castka=" & (iTotalDiscountValue * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Sleva_Castka_Cizi=" & (iTotalDiscountValueForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Kurz=" & iExRate.ToSQLFormat & " "
                        CMD.CommandText += vbCrLf & "WHERE       ID=" & ID
                    ' Delivery-note lines update DOKLADY_Polozky. The discount percent and rate
                    ' come from the base properties here, while the order branch uses the fields.
                    Case PriceDetailItemType.DeliveryNote
                        CMD.CommandText += vbCrLf & "UPDATE      DOKLADY_Polozky "
                        ' ID_DPH is looked up from the current VAT rate and CountryModelV2 via
                        ' Accounting.VATRate.GetDPHIDByValue. DPHSazba receives the rate itself.
                        CMD.CommandText += vbCrLf & "SET         ID_DPH=" & Accounting.VATRate.GetDPHIDByValue(MyBase.VATRate, MyBase.CountryModelV2) & ", "
                        CMD.CommandText += vbCrLf & "            DPHSazba=" & MyBase.VATRate.ToSQLFormat() & ", "
                        CMD.CommandText += vbCrLf & "            Mnozstvi_Vydej=" & Me.Quantity.ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Sleva_Procenta=" & (MyBase.DiscountPercent * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        ' The retail unit price is written both to Cena_MJ_Pult and to Cena_MJ.
                        CMD.CommandText += vbCrLf & "            Cena_MJ_Pult=" & (iUnitPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ=" & (iUnitPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_Cizi=" & (iUnitPriceRetailForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem=" & (iTotalPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_Cizi=" & (iTotalPriceRetailForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_DPH=" & (iVATUnitPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_DPH=" & (iVATTotalPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_DPH_Cizi=" & (iVATTotalPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_PoSleve=" & (iUnitPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_PoSleve_Cizi=" & (iUnitPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_PoSleve=" & (iTotalPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_PoSleve_Cizi=" & (iTotalPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Sleva_Castka=" & (iTotalDiscountValue * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Sleva_Castka_Cizi=" & (iTotalDiscountValueForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        ' Purchase and stock prices on the line are overwritten only for negative
                        ' quantities, each with the absolute purchase price. Positive lines keep
                        ' theirs, and the detail row copies the line's value instead.
                        If QuantityNegative Then
                            CMD.CommandText += vbCrLf & "        Cena_MJ_Nakupni=" & Math.Abs(iUnitPurchasePrice).ToSQLFormat & ", "
                            CMD.CommandText += vbCrLf & "        Cena_MJ_Skladova=" & Math.Abs(iUnitPurchasePrice).ToSQLFormat & ", "
                        End If
                        CMD.CommandText += vbCrLf & "            Kurz=" & MyBase.ExRate.ToSQLFormat & " "
                        CMD.CommandText += vbCrLf & "WHERE       ID=" & ID
                    ' Invoice lines use the same DOKLADY_Polozky update as delivery notes, column
                    ' for column, including the negative-quantity rule for purchase and stock
                    ' prices.
                    Case PriceDetailItemType.Invoice
                        CMD.CommandText += vbCrLf & "UPDATE      DOKLADY_Polozky "
                        CMD.CommandText += vbCrLf & "SET         ID_DPH=" & Accounting.VATRate.GetDPHIDByValue(MyBase.VATRate, MyBase.CountryModelV2) & ", "
                        CMD.CommandText += vbCrLf & "            DPHSazba=" & MyBase.VATRate.ToSQLFormat() & ", "
                        CMD.CommandText += vbCrLf & "            Mnozstvi_Vydej=" & Me.Quantity.ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Sleva_Procenta=" & (MyBase.DiscountPercent * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_Pult=" & (iUnitPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ=" & (iUnitPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_Cizi=" & (iUnitPriceRetailForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem=" & (iTotalPriceRetail * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_Cizi=" & (iTotalPriceRetailForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_DPH=" & (iVATUnitPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_DPH=" & (iVATTotalPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_DPH_Cizi=" & (iVATTotalPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_PoSleve=" & (iUnitPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_PoSleve_Cizi=" & (iUnitPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_PoSleve=" & (iTotalPriceCustomer * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_PoSleve_Cizi=" & (iTotalPriceCustomerForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Sleva_Castka=" & (iTotalDiscountValue * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        CMD.CommandText += vbCrLf & "            Sleva_Castka_Cizi=" & (iTotalDiscountValueForeign * If(iQuantityNegative, -1, 1)).ToSQLFormat & ", "
                        If QuantityNegative Then
                            CMD.CommandText += vbCrLf & "        Cena_MJ_Nakupni=" & Math.Abs(iUnitPurchasePrice).ToSQLFormat & ", "
                            CMD.CommandText += vbCrLf & "        Cena_MJ_Skladova=" & Math.Abs(iUnitPurchasePrice).ToSQLFormat & ", "
                        End If
                        CMD.CommandText += vbCrLf & "            Kurz=" & MyBase.ExRate.ToSQLFormat & " "
                        CMD.CommandText += vbCrLf & "WHERE       ID=" & ID
                    ' Basket rows are written without the -1 sign factor. Customer prices go to
                    ' Cena_MJ and Cena_Celkem, retail prices to the Cena_MJ_Pult columns, and
                    ' VAT-inclusive amounts to the _DPH columns, with _Cizi variants for the
                    ' foreign currency.
                    Case PriceDetailItemType.SystemBasket
                        CMD.CommandText += vbCrLf & "UPDATE      SKLAD_Kosik "
                        CMD.CommandText += vbCrLf & "SET         Cena_MJ_Pult=" & iUnitPriceRetail.ToSQLFormat() & " ,"
                        CMD.CommandText += vbCrLf & "            Cena_MJ_Pult_Cizi=" & iUnitPriceRetailForeign.ToSQLFormat() & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ=" & iUnitPriceCustomer.ToSQLFormat() & " ,"
                        CMD.CommandText += vbCrLf & "            Cena_MJ_Cizi=" & iUnitPriceCustomerForeign.ToSQLFormat() & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem=" & iTotalPriceCustomer.ToSQLFormat() & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_Cizi=" & iTotalPriceCustomerForeign.ToSQLFormat() & " ,"
                        CMD.CommandText += vbCrLf & "            Cena_MJ_Nakup=" & iUnitPurchasePrice.ToSQLFormat() & " ,"
                        CMD.CommandText += vbCrLf & "            Cena_MJ_DPH=" & iUnitPriceCustomerIncVAT.ToSQLFormat() & " ,"
                        CMD.CommandText += vbCrLf & "            Cena_MJ_DPH_Cizi=" & iUnitPriceCustomerIncVATForeign.ToSQLFormat() & " ,"
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_DPH=" & iTotalPriceCustomerIncVAT.ToSQLFormat() & ", "
                        CMD.CommandText += vbCrLf & "            Cena_Celkem_DPH_Cizi=" & iTotalPriceCustomerIncVATForeign.ToSQLFormat() & ", "
                        CMD.CommandText += vbCrLf & "            Cena_MJ_Pult_DPH=" & iUnitPriceRetailIncVAT.ToSQLFormat() & " ,"
                        CMD.CommandText += vbCrLf & "            Cena_MJ_Pult_DPH_Cizi=" & iUnitPriceRetailIncVATForeign.ToSQLFormat() & " "
                        CMD.CommandText += vbCrLf & "WHERE       ID=" & ID
                    ' EshopBasket adds nothing, so for it the batch updates only
                    ' PRICES_ItemPriceDetails.
                    Case PriceDetailItemType.EshopBasket

                End Select

                ' COMMIT closes the BEGIN TRAN that opens the batch, so the detail row and the
                ' document line are changed together.
                CMD.CommandText += vbCrLf & "COMMIT"
                ' TransactionMode.NoTransaction is passed because the batch text already opens and
                ' commits its own transaction.
                Call CMD.ExecuteNonQuery(TransactionMode.NoTransaction)
            End Using
        Catch exc As Exception
            Throw exc
        End Try
    End Sub

    ''' <summary>
    ''' Builds an Entities.Price for productID from this item's unit prices: purchase price, eight
    ''' unit prices, the same eight prices passed a second time, and the VAT rate. CurrencyID is set
    ''' from the foreign currency, so a base-currency item reports its base currency ID.
    ''' </summary>
    Public Function ToEshopFormat(productID As Integer) As Entities.Price
        Return New Entities.Price(productID,
                                  MyBase.UnitPurchasePrice,
                                  MyBase.UnitPriceRetail,
                                  MyBase.UnitPriceRetailIncVAT,
                                  MyBase.UnitPriceCustomer,
                                  MyBase.UnitPriceCustomerIncVAT,
                                  MyBase.UnitPriceRetailForeign,
                                  MyBase.UnitPriceRetailIncVATForeign,
                                  MyBase.UnitPriceCustomerForeign,
                                  MyBase.UnitPriceCustomerIncVATForeign,
                                  MyBase.UnitPriceRetail,
                                  MyBase.UnitPriceRetailIncVAT,
                                  MyBase.UnitPriceCustomer,
                                  MyBase.UnitPriceCustomerIncVAT,
                                  MyBase.UnitPriceRetailForeign,
                                  MyBase.UnitPriceRetailIncVATForeign,
                                  MyBase.UnitPriceCustomerForeign,
                                  MyBase.UnitPriceCustomerIncVATForeign,
                                  MyBase.VATRate) With {.CurrencyID = MyBase.IDCurrencyForeign}
    End Function

    ''' <summary>
    ''' Completes a load that came from the document line instead of the detail table. VAT is
    ''' recalculated from net amounts through the base class, retail values are set through the
    ''' properties under the two conditions below, and events are raised. LoadItem calls it while
    ''' SuspendCalculation is still True.
    ''' </summary>
    Public Sub FinalizeLoadFromItem()
        'Recalculate VAT
        MyBase.VATFromNetto(True)
        ' CalculateVAT runs after VATFromNetto(True), so the VAT calculation sees the net-based
        ' mode.
        Call MyBase.CalculateVAT()
        'Nastavime puvodni retail ceny
        If MyBase.UnitPriceRetailForeign = 0 And MyBase.UnitPriceRetail <> 0 Then
            MyBase.UnitPriceRetail = MyBase.UnitPriceRetail
        End If
        If MyBase.TotalPriceRetailForeign <> 0 And MyBase.UnitPriceRetail = 0 Then
            MyBase.UnitPriceRetailForeign = MyBase.UnitPriceRetailForeign
        End If

        ' A second RaiseEvents follows here; LoadItem raises once more after this method returns.
        Call RaiseEvents()
    End Sub

#End Region

#Region "Events"

#Region "IDPriceLevel Massive update events"
    ''' <summary>
    ''' These three events bracket UpdateDocumentExRate. UpdateStart fires once, UpdateProgress once
    ''' per line and then once more at 100, and UpdateEnd fires from the Finally block on success or
    ''' failure.
    ''' </summary>
    Public Delegate Sub UpdateStartEventHandler()
    Public Event UpdateStart As UpdateStartEventHandler
    Public Delegate Sub UpdateProgressEventHandler(Percent As Double)
    Public Event UpdateProgress As UpdateProgressEventHandler
    Public Delegate Sub UpdateEndEventHandler()
    Public Event UpdateEnd As UpdateEndEventHandler

    ''' <summary>
    ''' Re-prices every line of document IDDocument at rate ExRate using the behaviour Method. The
    ''' line IDs are selected, and this instance is reused to load, adjust and save each one. Errors
    ''' are logged, not rethrown: lines saved before a failure stay saved, and the rest are left as
    ''' they were.
    ''' </summary>
    Public Sub UpdateDocumentExRate(IDDocument As Integer, Type As PriceDetailItemType, Method As NSCore.Documents.DocumentItemBase.ExRateBehaviors, ExRate As Double)
        Try
            ' Raised before any database work. UpdateEnd in Finally always pairs with it, even
            ' when the ID query fails.
            RaiseEvent UpdateStart()
            Using CMD As New SQLCommand
                Dim DR As SqlDataReader = Nothing
                Dim TempCMD As String = ""
                ' The line query depends on the type. Order lines are matched by ID_Objednavka,
                ' invoice lines by ID_Doklad, and delivery-note lines by ID_Prijemka.
                Select Case Type
                    Case PriceDetailItemType.Order
                        TempCMD += "SELECT     ID "
                        TempCMD += "FROM       OBJEDNAVKY_Polozky "
                        TempCMD += "WHERE      ID_Objednavka=" & IDDocument & " "
                    Case PriceDetailItemType.DeliveryNote
                        TempCMD += "SELECT     ID "
                        TempCMD += "FROM       DOKLADY_Polozky "
                        TempCMD += "WHERE      ID_Prijemka=" & IDDocument & " "
                    Case PriceDetailItemType.Invoice
                        TempCMD += "SELECT     ID "
                        TempCMD += "FROM       DOKLADY_Polozky "
                        TempCMD += "WHERE      ID_Doklad=" & IDDocument & " "
                    Case PriceDetailItemType.SystemBasket

                    Case PriceDetailItemType.EshopBasket

                End Select

                ' The same query is first wrapped in COUNT(*) to get the total used for progress
                ' percentages.
                CMD.CommandText = "SELECT Count(*) FROM (" & TempCMD & ") DTBL "
                Dim i, p As Integer
                i = CMD.ScalarInt32
                p = 0

                ' The ID query is then run on its own. While its reader is open, each loop pass
                ' calls LoadItem and SaveItem, which use their own SQLCommand objects.
                CMD.CommandText = TempCMD

                DR = CMD.ExecuteReader
                While DR.Read
                    LoadItem(CType(DR("ID"), Integer), Type)
                    ' A failed load is turned into an exception here. That exception leaves the
                    ' loop, so no line after it is processed.
                    If iLoadFailed Then
                        Throw New Exception("The document item could not be loaded")
                    End If
                    ' ExRateBehavior is set to Method before the new rate goes through the base
                    ' ExRate property, so both are in place when SaveItem runs. SaveItem can still
                    ' replace the rate with the header's rate when the currencies differ and the
                    ' rate is not 1.
                    ExRateBehavior = Method
                    MyBase.ExRate = ExRate
                    SaveItem(CType(DR("ID"), Integer), Type)
                    p += 1
                    Dim PercentComplete As Integer = 0
                    ' The percentage is computed as a Double, and CInt rounds it with banker's
                    ' rounding. Example with 8 lines: after the first, 12.5 becomes 12; after the
                    ' third, 37.5 becomes 38; after the eighth, it is 100.
                    PercentComplete = CInt(100 / i * p)
                    RaiseEvent UpdateProgress(PercentComplete)
                End While
                DR.Close()
                ' A final 100 is reported after the loop. This happens even for a document with no
                ' lines, where the loop never runs.
                RaiseEvent UpdateProgress(100)
                ' The thread blocks for half a second after the last progress event, before
                ' UpdateEnd is raised.
                Thread.Sleep(500)
            End Using
        Catch exc As Exception
            ' Any failure, including a load failure or a currency mismatch thrown by SaveItem,
            ' ends here with a log entry and no exception for the caller.
            Call Logger.LogEx(exc, Reflection.MethodBase.GetCurrentMethod())
        Finally
            ' UpdateEnd is raised on every path, so listeners can close a progress display.
            RaiseEvent UpdateEnd()
        End Try
    End Sub
#End Region

#End Region

End Class
End Namespace
