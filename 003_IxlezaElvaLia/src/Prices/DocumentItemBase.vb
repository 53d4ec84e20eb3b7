' Keeps one document line's prices consistent across four columns: base and foreign currency, each
' without and with VAT. Each column holds retail, customer and discount amounts, per unit and in
' total. Setting any amount, the quantity, the discount percent, the VAT rate or the exchange rate
' stores the value and calls Calculate. Calculate records which column was edited, rebuilds that
' column in CalculateGENERAL, converts it to the other currency, derives the other VAT side for
' both currencies, recomputes the VAT differences in CalculateVAT, and then raises ValuesChanged.
' While events are raised, SuspendReceiveData makes every amount setter ignore assignments.
' SuspendCalculation lets values be stored without any recalculation.
Option Explicit On
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.Documents

Namespace Prices
''' <summary>
''' Derived classes supply the defaults through both LoadDefaults overloads. All amounts live in
''' protected fields, so derived code can write them directly, which runs no recalculation and
''' raises no event.
''' </summary>
Public MustInherit Class DocumentItemBase
    Implements IDisposable
#Region "Events"

    ''' <summary>
    ''' Raised by the setters of settings such as country model, currency, VAT rate, unit and
    ''' rounding, and by RaiseEvents. Amount setters raise ValuesChanged through Calculate instead.
    ''' </summary>
    Public Event PropertyChanged(PC As DocumentItemBase)
    ''' <summary>
    ''' Raised at the end of every Calculate call, including calls made while SuspendCalculation is
    ''' on, so listeners can refresh after any amount or rate assignment.
    ''' </summary>
    Public Event ValuesChanged(PC As DocumentItemBase)
    ''' <summary>
    ''' While True, every amount setter and the VATRate, ExRate and UnitPurchasePrice setters
    ''' silently drop their assignments. Calculate and RaiseEvents switch it on around their event
    ''' calls, so values a handler writes back are ignored and do not start another calculation.
    ''' </summary>
    Protected SuspendReceiveData As Boolean = False
    ''' <summary>
    ''' Raises both events with the receive guard on. The Finally block sets the guard back to False
    ''' rather than to its earlier value, even when a handler throws.
    ''' </summary>
    Protected Sub RaiseEvents()
        SuspendReceiveData = True
        Try
            RaiseEvent PropertyChanged(Me)
            RaiseEvent ValuesChanged(Me)
        Catch ex As Exception
            Throw (ex)
        Finally
            SuspendReceiveData = False
        End Try
    End Sub
    ''' <summary>
    ''' Zeroes every amount, the quantity, the discount percent, the VAT rate and the purchase
    ''' price, and sets the exchange rate to 1. The fields are written directly, so no Calculate
    ''' runs and no event is raised. Currencies, country model, rounding digits, the behaviour
    ''' settings, the last edited column and the negative-quantity flag keep their values.
    ''' </summary>
    Protected Sub ResetPrices()
        Try
            ' The Finally block turns SuspendCalculation back to False whatever it was before, so
            ' a caller that had suspended calculation finds it re-enabled after a reset.
            SuspendCalculation = True
            iTotalPriceRetailIncVAT = 0
            iTotalPriceRetail = 0
            iUnitPriceRetailIncVAT = 0
            iUnitPriceRetail = 0
            iUnitPriceCustomerIncVAT = 0
            iUnitPriceCustomer = 0
            iUnitDiscountValueIncVAT = 0
            iUnitDiscountValue = 0
            iTotalPriceCustomer = 0
            iTotalPriceCustomerIncVAT = 0
            iTotalDiscountValue = 0
            iTotalDiscountValueIncVAT = 0
            iTotalPriceRetailIncVATForeign = 0
            iTotalPriceRetailForeign = 0
            iUnitPriceRetailIncVATForeign = 0
            iUnitPriceRetailForeign = 0
            iUnitPriceCustomerIncVATForeign = 0
            iUnitPriceCustomerForeign = 0
            iUnitDiscountValueIncVATForeign = 0
            iUnitDiscountValueForeign = 0
            iTotalPriceCustomerForeign = 0
            iTotalPriceCustomerIncVATForeign = 0
            iTotalDiscountValueForeign = 0
            iTotalDiscountValueIncVATForeign = 0

            iVATUnitPriceRetail = 0
            iVATUnitPriceCustomer = 0
            iVATUnitDiscountValue = 0
            iVATTotalPriceRetail = 0
            iVATTotalPriceCustomer = 0
            iVATTotalDiscountValue = 0

            iVATUnitPriceRetailForeign = 0
            iVATUnitPriceCustomerForeign = 0
            iVATUnitDiscountValueForeign = 0
            iVATTotalPriceRetailForeign = 0
            iVATTotalPriceCustomerForeign = 0
            iVATTotalDiscountValueForeign = 0
            iQuantity = 0
            ' A rate of 1 leaves amounts unchanged in both directions, whether conversion divides
            ' or multiplies by it.
            iExRate = 1
            iDiscountPercent = 0
            iVATRate = 0
            iUnitPurchasePrice = 0
        Catch ex As Exception
            Throw (ex)
        Finally
            SuspendCalculation = False
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Chooses which currency side stays fixed when ExRate changes. HoldForeignCurrency rebuilds
    ''' the base net amounts from the foreign ones, and HoldBaseCurrency rebuilds the foreign net
    ''' amounts from the base ones. The Description texts are the user-facing labels.
    ''' </summary>
    Public Enum ExRateBehaviors
        <System.ComponentModel.Description("Keep foreign currency")> HoldForeignCurrency
        <System.ComponentModel.Description("Keep system currency")> HoldBaseCurrency
    End Enum
    ''' <summary>
    ''' Chooses what survives when a retail price, unit or total in any column, is edited.
    ''' HoldCustomerPrice keeps the customer price and recomputes the discount and percent.
    ''' HoldCustomerDiscount keeps the percent and recomputes the customer price.
    ''' </summary>
    Public Enum RetailPriceBehaviors
        <System.ComponentModel.Description("Keep customer price")> HoldCustomerPrice
        <System.ComponentModel.Description("Keep customer discount")> HoldCustomerDiscount
    End Enum
    ''' <summary>
    ''' Chooses which side stays fixed when the VAT rate changes. HoldPricesExclVAT recomputes the
    ''' incl.-VAT amounts from the net ones, and HoldPricesIncVAT recomputes the net amounts from
    ''' the gross ones. The explicit values 0 and 1 let the choice be stored as a number.
    ''' </summary>
    Public Enum VatRateBehaviors
        <System.ComponentModel.Description("Keep price excl. VAT")> HoldPricesExclVAT = 0
        <System.ComponentModel.Description("Keep price incl. VAT")> HoldPricesIncVAT = 1
    End Enum

    ''' <summary>
    ''' Selects which country routine Calculate calls before the general calculation. Changing it
    ''' raises PropertyChanged but does not recalculate any stored amount.
    ''' </summary>
    Protected iCountryModel As CountryModels = CountryModels.CzechRepublic
    Public Property CountryModel As CountryModels
        Get
            Return iCountryModel
        End Get
        Set(value As CountryModels)
            iCountryModel = value
            RaiseEvent PropertyChanged(Me)
        End Set
    End Property
    Protected iCountryModelV2 As CountryModels = CountryModels.CzechRepublic
    Public Property CountryModelV2 As CountryModels
        Get
            Return iCountryModelV2
        End Get
        Set(value As CountryModels)
            iCountryModelV2 = value
            RaiseEvent PropertyChanged(Me)
        End Set
    End Property

    ''' <summary>
    ''' Read-only to callers. Only derived code can set the base currency, through the protected
    ''' field. It starts as _notset.
    ''' </summary>
    Protected iIDCurrencyBase As Currencies = Currencies._notset
    Public ReadOnly Property IDCurrencyBase As Currencies
        Get
            Return iIDCurrencyBase
        End Get
    End Property
    ''' <summary>
    ''' Setting the foreign currency neither changes ExRate nor converts any amount. The caller has
    ''' to set the matching rate separately.
    ''' </summary>
    Protected iIDCurrencyForeign As Currencies = Currencies._notset
    Public Property IDCurrencyForeign As Currencies
        Get
            Return iIDCurrencyForeign
        End Get
        Set(value As Currencies)
            iIDCurrencyForeign = value
            RaiseEvent PropertyChanged(Me)
        End Set
    End Property

    ''' <summary>
    ''' Held as a percentage. A rate of 21 gives a VAT factor of 1.21 in VATFromNetto and
    ''' VATFromBrutto.
    ''' </summary>
    Protected iVATRate As Double = 0
    Public Property VATRate As Double
        Get
            Return iVATRate
        End Get
        Set(value As Double)


            ' The rate is stored before Calculate, because the VatRate branch reads iVATRate and
            ' not the passed value. An assignment made during event raising is dropped entirely.
            If Not SuspendReceiveData Then
                iVATRate = value
                Calculate(value, ValueType.VatRate)
                RaiseEvent PropertyChanged(Me)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts at -1 and plays no part in any price calculation.
    ''' </summary>
    Protected iIDMeasurementUnit As Integer = -1
    Public Property IDMeasurementUnit As Integer
        Get
            Return iIDMeasurementUnit
        End Get
        Set(value As Integer)
            iIDMeasurementUnit = value
            RaiseEvent PropertyChanged(Me)
        End Set
    End Property
    ''' <summary>
    ''' How the rate is applied depends on ExRateDivide. When it is False, foreign = base / ExRate
    ''' and base = foreign × ExRate. When it is True, the operations swap. For example, with rate 25
    ''' and ExRateDivide False, a base amount of 250 becomes 10 in the foreign column. A rate of 0
    ''' makes Double division yield Infinity or NaN rather than throw.
    ''' </summary>
    Protected iExRate As Double = 1
    Public Property ExRate As Double
        Get
            Return iExRate
        End Get
        Set(value As Double)
            ' Unlike the other setting properties, this setter raises no PropertyChanged.
            ' Listeners learn of the change only through the ValuesChanged raised by Calculate.
            If Not SuspendReceiveData Then
                iExRate = value
                Calculate(value, ValueType.ExRate)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read-only to callers. Only derived code can flip the conversion direction used by both
    ''' currency conversion routines.
    ''' </summary>
    Protected iExRateDivide As Boolean = False
    Public ReadOnly Property ExRateDivide As Boolean
        Get
            Return iExRateDivide
        End Get
    End Property
    ''' <summary>
    ''' Decimal places for base-currency amounts. Changing it affects only later calculations;
    ''' amounts already stored are not re-rounded.
    ''' </summary>
    Protected iRoundDigits As Integer = 2
    Public Property RoundDigits As Integer
        Get
            Return iRoundDigits
        End Get
        Set(value As Integer)
            iRoundDigits = value
            RaiseEvent PropertyChanged(Me)
        End Set
    End Property

    ''' <summary>
    ''' Decimal places for foreign-currency amounts, kept separate so the foreign side can carry
    ''' more precision than the base side.
    ''' </summary>
    Protected iRoundDigitsForeign As Integer = 3
    Public Property RoundDigitsForeign As Integer
        Get
            Return iRoundDigitsForeign
        End Get
        Set(value As Integer)
            iRoundDigitsForeign = value
            RaiseEvent PropertyChanged(Me)
        End Set
    End Property
    ''' <summary>
    ''' With the HoldCustomerDiscount default, editing a retail price moves the customer price and
    ''' keeps the discount percent.
    ''' </summary>
    Protected iRetailPriceBehavior As RetailPriceBehaviors = RetailPriceBehaviors.HoldCustomerDiscount
    Public Property RetailPriceBehavior As RetailPriceBehaviors
        Get
            Return iRetailPriceBehavior
        End Get
        Set(value As RetailPriceBehaviors)
            iRetailPriceBehavior = value
            RaiseEvent PropertyChanged(Me)
        End Set
    End Property
    Protected iExRateBehavior As ExRateBehaviors = ExRateBehaviors.HoldForeignCurrency
    Public Property ExRateBehavior As ExRateBehaviors
        Get
            Return iExRateBehavior
        End Get
        Set(value As ExRateBehaviors)
            iExRateBehavior = value
            RaiseEvent PropertyChanged(Me)
        End Set
    End Property
    Protected iVatRateBehavior As VatRateBehaviors = VatRateBehaviors.HoldPricesExclVAT
    Public Property VatRateBehavior As VatRateBehaviors
        Get
            Return iVatRateBehavior
        End Get
        Set(value As VatRateBehaviors)
            iVatRateBehavior = value
            RaiseEvent PropertyChanged(Me)
        End Set
    End Property
    ''' <summary>
    ''' Tells Calculate which input changed. There is one member per settable amount, plus
    ''' DiscountPercent, Quantity, VatRate and ExRate. _na is the starting value of
    ''' LastChangedValue.
    ''' </summary>
    Enum ValueType
        _na
        UnitPriceRetail
        UnitPriceRetailIncVAT
        UnitPriceCustomer
        UnitPriceCustomerIncVAT
        UnitDiscountValue
        UnitDiscountValueIncVAT
        TotalPriceRetail
        TotalPriceRetailIncVAT
        TotalPriceCustomer
        TotalPriceCustomerIncVAT
        TotalDiscountValue
        TotalDiscountValueIncVAT
        UnitPriceRetailForeign
        UnitPriceRetailIncVATForeign
        UnitPriceCustomerForeign
        UnitPriceCustomerIncVATForeign
        UnitDiscountValueForeign
        UnitDiscountValueIncVATForeign
        TotalPriceRetailForeign
        TotalPriceRetailIncVATForeign
        TotalPriceCustomerForeign
        TotalPriceCustomerIncVATForeign
        TotalDiscountValueForeign
        TotalDiscountValueIncVATForeign
        DiscountPercent
        Quantity
        VatRate
        ExRate
    End Enum
    ''' <summary>
    ''' When True, Calculate skips all recomputation, but the setters still store the raw value and
    ''' ValuesChanged is still raised. Turning it back off does not recompute anything already
    ''' stored.
    ''' </summary>
    Private _SuspendCalculation As Boolean = False
    Public Property SuspendCalculation As Boolean
        Get
            Return _SuspendCalculation
        End Get
        Set(value As Boolean)
            _SuspendCalculation = value
        End Set
    End Property
    ''' <summary>
    ''' Names the four amount columns. _other is the state before any amount has been edited, and
    ''' the DiscountPercent and Quantity branches treat it like the base net column.
    ''' </summary>
    Enum ValueColumns
        _other
        BaseCurrency
        BaseCurrencyIncVAT
        ForeignCurrency
        ForeignCurrencyIncVAT
    End Enum
    Private internal_LastChangedValue As ValueType = ValueType._na
    ''' <summary>
    ''' Keeps its value when a non-amount input changes, because the LastChangedValue setter has no
    ''' case for those inputs. This is how discount and quantity edits find the column to work in.
    ''' </summary>
    Private _LastChangedValueColumn As ValueColumns = ValueColumns._other
    Public Property LastChangedValueColumn As ValueColumns
        Get
            Return _LastChangedValueColumn
        End Get
        Set(value As ValueColumns)
            _LastChangedValueColumn = value
        End Set
    End Property
    ''' <summary>
    ''' Stores the changed input and maps each amount type to its column. For example, editing
    ''' UnitPriceCustomerIncVATForeign selects ForeignCurrencyIncVAT. A later Quantity edit leaves
    ''' that column selected, so the foreign incl.-VAT totals get rebuilt.
    ''' </summary>
    Public Property LastChangedValue As ValueType
        Get
            Return internal_LastChangedValue
        End Get
        Set(value As ValueType)
            internal_LastChangedValue = value
            ' No Case Else: DiscountPercent, Quantity, VatRate, ExRate and _na leave the previous
            ' column in place.
            Select Case value
                Case ValueType.UnitPriceRetail, ValueType.UnitPriceCustomer, ValueType.UnitDiscountValue, ValueType.TotalPriceRetail, ValueType.TotalPriceCustomer, ValueType.TotalDiscountValue
                    LastChangedValueColumn = ValueColumns.BaseCurrency
                Case ValueType.UnitPriceRetailIncVAT, ValueType.UnitPriceCustomerIncVAT, ValueType.UnitDiscountValueIncVAT, ValueType.TotalPriceRetailIncVAT, ValueType.TotalPriceCustomerIncVAT, ValueType.TotalDiscountValueIncVAT
                    LastChangedValueColumn = ValueColumns.BaseCurrencyIncVAT
                Case ValueType.UnitPriceRetailForeign, ValueType.UnitPriceCustomerForeign, ValueType.UnitDiscountValueForeign, ValueType.TotalPriceRetailForeign, ValueType.TotalPriceCustomerForeign, ValueType.TotalDiscountValueForeign
                    LastChangedValueColumn = ValueColumns.ForeignCurrency
                Case ValueType.UnitPriceRetailIncVATForeign, ValueType.UnitPriceCustomerIncVATForeign, ValueType.UnitDiscountValueIncVATForeign, ValueType.TotalPriceRetailIncVATForeign, ValueType.TotalPriceCustomerIncVATForeign, ValueType.TotalDiscountValueIncVATForeign
                    LastChangedValueColumn = ValueColumns.ForeignCurrencyIncVAT
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Entry point for every recalculating setter. Setters store the raw value first, and the
    ''' branch then rounds and overwrites it. Exceptions from the routines or from handlers are
    ''' rethrown after the Finally clears the receive guard.
    ''' </summary>
    Private Sub Calculate(Value As Double, Type As ValueType)
        Try
            ' Passed ByRef to the country routine. If it stays False, the general calculation runs
            ' afterwards.
            Dim Overriden As Boolean = False
            If Not SuspendCalculation Then

                ' Must come before the dispatch, because CalculateGENERAL reads
                ' LastChangedValueColumn for discount-percent and quantity changes.
                LastChangedValue = Type
                Select Case iCountryModel
                    Case CountryModels.CzechRepublic
                        CalculateCZECH(Value, Type, Overriden)
                    Case CountryModels.Slovakia
                        CalculateSLOVAKIA(Value, Type, Overriden)
                    Case CountryModels.Poland
                        CalculatePOLAND(Value, Type, Overriden)
                    Case Else
                        CalculateGENERAL(Value, Type)
                End Select
                If Not Overriden Then
                    CalculateGENERAL(Value, Type)
                End If
            End If
            ' Runs outside the SuspendCalculation check, so listeners are notified even when no
            ' recalculation happened.
            SuspendReceiveData = True
            RaiseEvent ValuesChanged(Me)
        Catch ex As Exception
            Throw (ex)
        Finally
            SuspendReceiveData = False
        End Try
    End Sub
    ''' <summary>
    ''' Each amount branch follows the same steps. It rounds the entered value, derives its unit or
    ''' total partner from the absolute quantity, and derives the customer, discount and percent
    ''' within the same column. It then converts that column to the other currency with the same VAT
    ''' status and derives the other VAT side for both currencies. CalculateVAT runs last. Customer
    ''' and discount edits pass False for IncludeRetailPrice, so retail amounts in the other columns
    ''' are not rewritten.
    ''' </summary>
    Private Sub CalculateGENERAL(Value As Double, Type As ValueType)
        ' The absolute value keeps totals positive for negative quantities, whose sign is kept in
        ' QuantityNegative. With quantity 0, totals become 0, and units derived from a total
        ' become Infinity or NaN through Double division.
        Dim iQuantitytmp As Double = Math.Abs(iQuantity)
        Select Case Type
            Case ValueType.UnitPriceRetail
                ' Math.Round without a mode rounds half to even. For example, 100.456 at 2 digits
                ' gives 100.46, and with quantity 3 the retail total becomes 301.38. That total is
                ' a plain product and is not rounded again.
                iUnitPriceRetail = Math.Round(Value, RoundDigits)
                iTotalPriceRetail = iUnitPriceRetail * iQuantitytmp
                Select Case RetailPriceBehavior
                    Case RetailPriceBehaviors.HoldCustomerPrice
                        ' The customer price is left as it was. The discount and percent follow
                        ' from the new retail price: retail 120 and customer 90 give discount 30
                        ' and percent 25. The percent is always rounded to 2 decimals, whatever
                        ' RoundDigits is.
                        iUnitPriceCustomer = iUnitPriceCustomer
                        iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetail * (iUnitPriceRetail - iUnitPriceCustomer), 2)
                    Case RetailPriceBehaviors.HoldCustomerDiscount
                        ' The percent stays and the customer price moves: retail 120 at 25 percent
                        ' gives 120 − 30 = 90, rounded to RoundDigits.
                        iUnitPriceCustomer = Math.Round(iUnitPriceRetail - (iUnitPriceRetail / 100 * iDiscountPercent), RoundDigits)
                        iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                        iDiscountPercent = iDiscountPercent
                End Select
                ' Customer and discount totals are rebuilt from the unit values, so they stay
                ' consistent with the unit prices rather than with any earlier totals.
                iTotalPriceCustomer = iUnitPriceCustomer * iQuantitytmp
                iTotalDiscountValue = iUnitDiscountValue * iQuantitytmp
                ' Only the base net column was edited, so all its amounts, retail included, are
                ' converted into the foreign net column before VAT is added.
                FromBaseToForeign(True, False)
                ' Builds the incl.-VAT amounts of both currencies from the net values that are now
                ' in place in both currencies.
                VATFromNetto(True)
            ' Mirrors the net retail case within the base incl.-VAT column. After conversion,
            ' VATFromBrutto derives the net amounts of both currencies from the gross ones.
            Case ValueType.UnitPriceRetailIncVAT
                iUnitPriceRetailIncVAT = Math.Round(Value, RoundDigits)
                iTotalPriceRetailIncVAT = iUnitPriceRetailIncVAT * iQuantitytmp
                Select Case RetailPriceBehavior
                    Case RetailPriceBehaviors.HoldCustomerPrice
                        iUnitPriceCustomerIncVAT = iUnitPriceCustomerIncVAT
                        iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVAT * (iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT), 2)
                    Case RetailPriceBehaviors.HoldCustomerDiscount
                        iUnitPriceCustomerIncVAT = Math.Round(iUnitPriceRetailIncVAT - (iUnitPriceRetailIncVAT / 100 * iDiscountPercent), RoundDigits)
                        iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                        iDiscountPercent = iDiscountPercent
                End Select
                iTotalPriceCustomerIncVAT = iUnitPriceCustomerIncVAT * iQuantitytmp
                iTotalDiscountValueIncVAT = iUnitDiscountValueIncVAT * iQuantitytmp
                FromBaseToForeign(True, True)
                VATFromBrutto(True)
            ' The unit price is derived by dividing by the quantity, and the customer totals are
            ' then rebuilt from units. For example, total 100 with quantity 3 gives unit 33.33. At
            ' 0 percent the customer total becomes 99.99 while the retail total stays 100.
            Case ValueType.TotalPriceRetail
                iTotalPriceRetail = Math.Round(Value, RoundDigits)
                iUnitPriceRetail = Math.Round(iTotalPriceRetail / iQuantitytmp, RoundDigits)
                Select Case RetailPriceBehavior
                    Case RetailPriceBehaviors.HoldCustomerPrice
                        iUnitPriceCustomer = iUnitPriceCustomer
                        iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetail * (iUnitPriceRetail - iUnitPriceCustomer), 2)
                    Case RetailPriceBehaviors.HoldCustomerDiscount
                        iUnitPriceCustomer = Math.Round(iUnitPriceRetail - (iUnitPriceRetail / 100 * iDiscountPercent), RoundDigits)
                        iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                        iDiscountPercent = iDiscountPercent
                End Select
                iTotalPriceCustomer = iUnitPriceCustomer * iQuantitytmp
                iTotalDiscountValue = iUnitDiscountValue * iQuantitytmp
                FromBaseToForeign(True, False)
                VATFromNetto(True)
            Case ValueType.TotalPriceRetailIncVAT
                iTotalPriceRetailIncVAT = Math.Round(Value, RoundDigits)
                ' The same unit derivation as for net totals, applied to the incl.-VAT column and
                ' rounded to RoundDigits.
                iUnitPriceRetailIncVAT = Math.Round(iTotalPriceRetailIncVAT / iQuantitytmp, RoundDigits)
                Select Case RetailPriceBehavior
                    Case RetailPriceBehaviors.HoldCustomerPrice
                        iUnitPriceCustomerIncVAT = iUnitPriceCustomerIncVAT
                        iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                        iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVAT * (iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT), 2)
                    Case RetailPriceBehaviors.HoldCustomerDiscount
                        iUnitPriceCustomerIncVAT = Math.Round(iUnitPriceRetailIncVAT - (iUnitPriceRetailIncVAT / 100 * iDiscountPercent), RoundDigits)
                        iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                        iDiscountPercent = iDiscountPercent
                End Select
                iTotalPriceCustomerIncVAT = iUnitPriceCustomerIncVAT * iQuantitytmp
                iTotalDiscountValueIncVAT = iUnitDiscountValueIncVAT * iQuantitytmp
                FromBaseToForeign(True, True)
                VATFromBrutto(True)
            ' Retail prices stay fixed. The unit discount and the percent come from unit values,
            ' and the total discount comes from the difference of the totals rather than from unit
            ' discount × quantity.
            Case ValueType.UnitPriceCustomer
                iUnitPriceCustomer = Math.Round(Value, RoundDigits)
                iTotalPriceCustomer = iUnitPriceCustomer * iQuantitytmp
                iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                iTotalDiscountValue = iTotalPriceRetail - iTotalPriceCustomer
                iDiscountPercent = Math.Round(100 / iUnitPriceRetail * (iUnitPriceRetail - iUnitPriceCustomer), 2)
                ' False keeps the foreign retail prices as they are, because only customer and
                ' discount values changed.
                FromBaseToForeign(False, False)
                VATFromNetto(False)
            Case ValueType.UnitPriceCustomerIncVAT
                iUnitPriceCustomerIncVAT = Math.Round(Value, RoundDigits)
                iTotalPriceCustomerIncVAT = iUnitPriceCustomerIncVAT * iQuantitytmp
                iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                iTotalDiscountValueIncVAT = iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT
                iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVAT * (iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT), 2)
                FromBaseToForeign(False, True)
                VATFromBrutto(False)
            ' The unit customer price is derived by division, while the discount percent here is
            ' computed from totals rather than from unit prices.
            Case ValueType.TotalPriceCustomer
                iTotalPriceCustomer = Math.Round(Value, RoundDigits)
                iUnitPriceCustomer = Math.Round(iTotalPriceCustomer / iQuantitytmp, RoundDigits)
                iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                iTotalDiscountValue = iTotalPriceRetail - iTotalPriceCustomer
                iDiscountPercent = Math.Round(100 / iTotalPriceRetail * (iTotalPriceRetail - iTotalPriceCustomer), 2)
                FromBaseToForeign(False, False)
                VATFromNetto(False)
            Case ValueType.TotalPriceCustomerIncVAT
                iTotalPriceCustomerIncVAT = Math.Round(Value, RoundDigits)
                iUnitPriceCustomerIncVAT = Math.Round(iTotalPriceCustomerIncVAT / iQuantitytmp, RoundDigits)
                iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                iTotalDiscountValueIncVAT = iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT
                iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVAT * (iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT), 2)
                FromBaseToForeign(False, True)
                VATFromBrutto(False)
            ' The total discount is rounded after multiplying. The customer values follow by
            ' subtraction: retail 120, discount 30 and quantity 2 give a total discount of 60, a
            ' customer unit price of 90 and a percent of 25.
            Case ValueType.UnitDiscountValue
                iUnitDiscountValue = Math.Round(Value, RoundDigits)
                iTotalDiscountValue = Math.Round(iUnitDiscountValue * iQuantitytmp, RoundDigits)
                iTotalPriceCustomer = iTotalPriceRetail - iTotalDiscountValue
                iUnitPriceCustomer = iUnitPriceRetail - iUnitDiscountValue
                iDiscountPercent = Math.Round(100 / iUnitPriceRetail * (iUnitPriceRetail - iUnitPriceCustomer), 2)
                FromBaseToForeign(False, False)
                VATFromNetto(False)
            Case ValueType.UnitDiscountValueIncVAT
                iUnitDiscountValueIncVAT = Math.Round(Value, RoundDigits)
                iTotalDiscountValueIncVAT = Math.Round(iUnitDiscountValueIncVAT * iQuantitytmp, RoundDigits)
                iTotalPriceCustomerIncVAT = iTotalPriceRetailIncVAT - iTotalDiscountValueIncVAT
                iUnitPriceCustomerIncVAT = iUnitPriceRetailIncVAT - iUnitDiscountValueIncVAT
                iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVAT * (iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT), 2)
                FromBaseToForeign(False, True)
                VATFromBrutto(False)
            ' The unit discount is derived by dividing the entered total by the quantity. The
            ' customer unit price follows from that rounded unit discount, while the customer
            ' total follows from the exact entered total.
            Case ValueType.TotalDiscountValue
                iTotalDiscountValue = Math.Round(Value, RoundDigits)
                iUnitDiscountValue = Math.Round(iTotalDiscountValue / iQuantitytmp, RoundDigits)
                iTotalPriceCustomer = iTotalPriceRetail - iTotalDiscountValue
                iUnitPriceCustomer = iUnitPriceRetail - iUnitDiscountValue
                iDiscountPercent = Math.Round(100 / iTotalPriceRetail * (iTotalPriceRetail - iTotalPriceCustomer), 2)
                FromBaseToForeign(False, False)
                VATFromNetto(False)
            Case ValueType.TotalDiscountValueIncVAT
                iTotalDiscountValueIncVAT = Math.Round(Value, RoundDigits)
                iUnitDiscountValueIncVAT = Math.Round(iTotalDiscountValueIncVAT / iQuantitytmp, RoundDigits)
                iTotalPriceCustomerIncVAT = iTotalPriceRetailIncVAT - iTotalDiscountValueIncVAT
                iUnitPriceCustomerIncVAT = iUnitPriceRetailIncVAT - iUnitDiscountValueIncVAT
                iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVAT * (iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT), 2)
                FromBaseToForeign(False, True)
                VATFromBrutto(False)

            ' The foreign cases mirror the base cases, rounding to RoundDigitsForeign and
            ' converting toward the base currency with FromForeignToBase instead.
            Case ValueType.UnitPriceRetailForeign
                iUnitPriceRetailForeign = Math.Round(Value, RoundDigitsForeign)
                iTotalPriceRetailForeign = iUnitPriceRetailForeign * iQuantitytmp
                Select Case RetailPriceBehavior
                    Case RetailPriceBehaviors.HoldCustomerPrice
                        iUnitPriceCustomerForeign = iUnitPriceCustomerForeign
                        iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetailForeign * (iUnitPriceRetailForeign - iUnitPriceCustomerForeign), 2)
                    Case RetailPriceBehaviors.HoldCustomerDiscount
                        iUnitPriceCustomerForeign = Math.Round(iUnitPriceRetailForeign - (iUnitPriceRetailForeign / 100 * iDiscountPercent), RoundDigitsForeign)
                        iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                        iDiscountPercent = iDiscountPercent
                End Select
                iTotalPriceCustomerForeign = iUnitPriceCustomerForeign * iQuantitytmp
                iTotalDiscountValueForeign = iUnitDiscountValueForeign * iQuantitytmp
                FromForeignToBase(True, False)
                ' Runs after FromForeignToBase has filled the base net amounts, so both currencies
                ' have net values before VAT is added.
                VATFromNetto(True)
            Case ValueType.UnitPriceRetailIncVATForeign
                iUnitPriceRetailIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                iTotalPriceRetailIncVATForeign = iUnitPriceRetailIncVATForeign * iQuantitytmp
                Select Case RetailPriceBehavior
                    Case RetailPriceBehaviors.HoldCustomerPrice
                        iUnitPriceCustomerIncVATForeign = iUnitPriceCustomerIncVATForeign
                        iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVATForeign * (iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign), 2)
                    Case RetailPriceBehaviors.HoldCustomerDiscount
                        iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceRetailIncVATForeign - (iUnitPriceRetailIncVATForeign / 100 * iDiscountPercent), RoundDigitsForeign)
                        iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                        iDiscountPercent = iDiscountPercent
                End Select
                iTotalPriceCustomerIncVATForeign = iUnitPriceCustomerIncVATForeign * iQuantitytmp
                iTotalDiscountValueIncVATForeign = iUnitDiscountValueIncVATForeign * iQuantitytmp
                FromForeignToBase(True, True)
                ' The gross foreign values were converted to base first, so VATFromBrutto can
                ' derive net amounts for both currencies from gross ones.
                VATFromBrutto(True)
            Case ValueType.TotalPriceRetailForeign
                iTotalPriceRetailForeign = Math.Round(Value, RoundDigitsForeign)
                iUnitPriceRetailForeign = Math.Round(iTotalPriceRetailForeign / iQuantitytmp, RoundDigitsForeign)
                Select Case RetailPriceBehavior
                    Case RetailPriceBehaviors.HoldCustomerPrice
                        iUnitPriceCustomerForeign = iUnitPriceCustomerForeign
                        iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetailForeign * (iUnitPriceRetailForeign - iUnitPriceCustomerForeign), 2)
                    Case RetailPriceBehaviors.HoldCustomerDiscount
                        iUnitPriceCustomerForeign = Math.Round(iUnitPriceRetailForeign - (iUnitPriceRetailForeign / 100 * iDiscountPercent), RoundDigitsForeign)
                        iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                        iDiscountPercent = iDiscountPercent
                End Select
                iTotalPriceCustomerForeign = iUnitPriceCustomerForeign * iQuantitytmp
                iTotalDiscountValueForeign = iUnitDiscountValueForeign * iQuantitytmp
                FromForeignToBase(True, False)
                VATFromNetto(True)
            Case ValueType.TotalPriceRetailIncVATForeign
                iTotalPriceRetailIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                iUnitPriceRetailIncVATForeign = Math.Round(iTotalPriceRetailIncVATForeign / iQuantitytmp, RoundDigitsForeign)
                Select Case RetailPriceBehavior
                    Case RetailPriceBehaviors.HoldCustomerPrice
                        iUnitPriceCustomerIncVATForeign = iUnitPriceCustomerIncVATForeign
                        iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                        iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVATForeign * (iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign), 2)
                    Case RetailPriceBehaviors.HoldCustomerDiscount
                        iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceRetailIncVATForeign - (iUnitPriceRetailIncVATForeign / 100 * iDiscountPercent), RoundDigitsForeign)
                        iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                        iDiscountPercent = iDiscountPercent
                End Select
                iTotalPriceCustomerIncVATForeign = iUnitPriceCustomerIncVATForeign * iQuantitytmp
                iTotalDiscountValueIncVATForeign = iUnitDiscountValueIncVATForeign * iQuantitytmp
                FromForeignToBase(True, True)
                VATFromBrutto(True)
            ' Foreign retail prices stay fixed. The discount and percent are derived exactly as in
            ' the base customer-price case, but with foreign rounding.
            Case ValueType.UnitPriceCustomerForeign
                iUnitPriceCustomerForeign = Math.Round(Value, RoundDigitsForeign)
                iTotalPriceCustomerForeign = iUnitPriceCustomerForeign * iQuantitytmp
                iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                iTotalDiscountValueForeign = iTotalPriceRetailForeign - iTotalPriceCustomerForeign
                iDiscountPercent = Math.Round(100 / iUnitPriceRetailForeign * (iUnitPriceRetailForeign - iUnitPriceCustomerForeign), 2)
                FromForeignToBase(False, False)
                VATFromNetto(False)
            Case ValueType.UnitPriceCustomerIncVATForeign
                iUnitPriceCustomerIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                iTotalPriceCustomerIncVATForeign = iUnitPriceCustomerIncVATForeign * iQuantitytmp
                iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                iTotalDiscountValueIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign
                iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVATForeign * (iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign), 2)
                FromForeignToBase(False, True)
                VATFromBrutto(False)
            Case ValueType.TotalPriceCustomerForeign
                iTotalPriceCustomerForeign = Math.Round(Value, RoundDigitsForeign)
                iUnitPriceCustomerForeign = Math.Round(iTotalPriceCustomerForeign / iQuantitytmp, RoundDigitsForeign)
                iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                iTotalDiscountValueForeign = iTotalPriceRetailForeign - iTotalPriceCustomerForeign
                iDiscountPercent = Math.Round(100 / iTotalPriceRetailForeign * (iTotalPriceRetailForeign - iTotalPriceCustomerForeign), 2)
                FromForeignToBase(False, False)
                VATFromNetto(False)
            Case ValueType.TotalPriceCustomerIncVATForeign
                iTotalPriceCustomerIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                iUnitPriceCustomerIncVATForeign = Math.Round(iTotalPriceCustomerIncVATForeign / iQuantitytmp, RoundDigitsForeign)
                iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                iTotalDiscountValueIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign
                iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVATForeign * (iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign), 2)
                FromForeignToBase(False, True)
                VATFromBrutto(False)
            ' Same subtraction chain as the base unit discount case. The total discount is rounded
            ' to RoundDigitsForeign before the customer total is derived from it.
            Case ValueType.UnitDiscountValueForeign
                iUnitDiscountValueForeign = Math.Round(Value, RoundDigitsForeign)
                iTotalDiscountValueForeign = Math.Round(iUnitDiscountValueForeign * iQuantitytmp, RoundDigitsForeign)
                iTotalPriceCustomerForeign = iTotalPriceRetailForeign - iTotalDiscountValueForeign
                iUnitPriceCustomerForeign = iUnitPriceRetailForeign - iUnitDiscountValueForeign
                iDiscountPercent = Math.Round(100 / iUnitPriceRetailForeign * (iUnitPriceRetailForeign - iUnitPriceCustomerForeign), 2)
                FromForeignToBase(False, False)
                VATFromNetto(False)
            Case ValueType.UnitDiscountValueIncVATForeign
                iUnitDiscountValueIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                iTotalDiscountValueIncVATForeign = Math.Round(iUnitDiscountValueIncVATForeign * iQuantitytmp, RoundDigitsForeign)
                iTotalPriceCustomerIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalDiscountValueIncVATForeign
                iUnitPriceCustomerIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitDiscountValueIncVATForeign
                iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVATForeign * (iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign), 2)
                FromForeignToBase(False, True)
                VATFromBrutto(False)
            Case ValueType.TotalDiscountValueForeign
                iTotalDiscountValueForeign = Math.Round(Value, RoundDigitsForeign)
                iUnitDiscountValueForeign = Math.Round(iTotalDiscountValueForeign / iQuantitytmp, RoundDigitsForeign)
                iTotalPriceCustomerForeign = iTotalPriceRetailForeign - iTotalDiscountValueForeign
                iUnitPriceCustomerForeign = iUnitPriceRetailForeign - iUnitDiscountValueForeign
                iDiscountPercent = Math.Round(100 / iTotalPriceRetailForeign * (iTotalPriceRetailForeign - iTotalPriceCustomerForeign), 2)
                FromForeignToBase(False, False)
                VATFromNetto(False)
            Case ValueType.TotalDiscountValueIncVATForeign
                iTotalDiscountValueIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                iUnitDiscountValueIncVATForeign = Math.Round(iTotalDiscountValueIncVATForeign / iQuantitytmp, RoundDigitsForeign)
                iTotalPriceCustomerIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalDiscountValueIncVATForeign

                iUnitPriceCustomerIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitDiscountValueIncVATForeign
                iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVATForeign * (iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign), 2)
                FromForeignToBase(False, True)
                VATFromBrutto(False)
            ' The setter has already stored the new percent, so each branch reapplies it to the
            ' retail prices of the column edited last. For example, with column
            ' BaseCurrencyIncVAT, retail 121 at 10 percent gives customer 108.9 and discount 12.1,
            ' and the result then propagates to the other columns.
            Case ValueType.DiscountPercent
                Select Case LastChangedValueColumn
                    Case ValueColumns._other, ValueColumns.BaseCurrency
                        iUnitPriceCustomer = Math.Round(iUnitPriceRetail - (iUnitPriceRetail / 100 * iDiscountPercent), RoundDigits)
                        ' Here the customer total is rounded after multiplying, unlike in the
                        ' retail-driven branches, and the total discount is then taken as the
                        ' difference of the totals.
                        iTotalPriceCustomer = Math.Round(iUnitPriceCustomer * iQuantitytmp, RoundDigits)
                        iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                        iTotalDiscountValue = iTotalPriceRetail - iTotalPriceCustomer
                        FromBaseToForeign(False, False)
                        VATFromNetto(False)
                    Case ValueColumns.BaseCurrencyIncVAT
                        iUnitPriceCustomerIncVAT = Math.Round(iUnitPriceRetailIncVAT - (iUnitPriceRetailIncVAT / 100 * iDiscountPercent), RoundDigits)
                        iTotalPriceCustomerIncVAT = Math.Round(iUnitPriceCustomerIncVAT * iQuantitytmp, RoundDigits)
                        iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                        iTotalDiscountValueIncVAT = iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT
                        FromBaseToForeign(False, True)
                        VATFromBrutto(False)
                    ' A foreign edit made last keeps the percent applied on the foreign side, so
                    ' base values are converted from foreign ones rather than the reverse.
                    Case ValueColumns.ForeignCurrency
                        iUnitPriceCustomerForeign = Math.Round(iUnitPriceRetailForeign - (iUnitPriceRetailForeign / 100 * iDiscountPercent), RoundDigitsForeign)
                        iTotalPriceCustomerForeign = Math.Round(iUnitPriceCustomerForeign * iQuantitytmp, RoundDigitsForeign)
                        iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                        iTotalDiscountValueForeign = iTotalPriceRetailForeign - iTotalPriceCustomerForeign
                        FromForeignToBase(False, False)
                        VATFromNetto(False)
                    Case ValueColumns.ForeignCurrencyIncVAT
                        iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceRetailIncVATForeign - (iUnitPriceRetailIncVATForeign / 100 * iDiscountPercent), RoundDigitsForeign)
                        iTotalPriceCustomerIncVATForeign = Math.Round(iUnitPriceCustomerIncVATForeign * iQuantitytmp, RoundDigitsForeign)
                        iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                        iTotalDiscountValueIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign
                        FromForeignToBase(False, True)
                        VATFromBrutto(False)
                End Select

            ' The new quantity reaches this branch through iQuantitytmp. Unit prices stay fixed,
            ' and retail and customer totals are rebuilt in the column edited last. For example,
            ' with column ForeignCurrency, a unit retail price of 4.5 and quantity 10 give a total
            ' of 45, which is then converted and taxed.
            Case ValueType.Quantity
                Select Case LastChangedValueColumn
                    Case ValueColumns._other, ValueColumns.BaseCurrency
                        iTotalPriceRetail = Math.Round(iUnitPriceRetail * iQuantitytmp, RoundDigits)
                        iTotalPriceCustomer = Math.Round(iUnitPriceCustomer * iQuantitytmp, RoundDigits)
                        iTotalDiscountValue = iTotalPriceRetail - iTotalPriceCustomer
                        ' True is needed because the retail totals changed too and must reach the
                        ' other currency.
                        FromBaseToForeign(True, False)
                        VATFromNetto(True)
                    Case ValueColumns.BaseCurrencyIncVAT
                        iTotalPriceRetailIncVAT = Math.Round(iUnitPriceRetailIncVAT * iQuantitytmp, RoundDigits)
                        iTotalPriceCustomerIncVAT = Math.Round(iUnitPriceCustomerIncVAT * iQuantitytmp, RoundDigits)
                        iTotalDiscountValueIncVAT = iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT
                        FromBaseToForeign(True, True)
                        VATFromBrutto(True)
                    Case ValueColumns.ForeignCurrency
                        iTotalPriceRetailForeign = Math.Round(iUnitPriceRetailForeign * iQuantitytmp, RoundDigitsForeign)
                        iTotalPriceCustomerForeign = Math.Round(iUnitPriceCustomerForeign * iQuantitytmp, RoundDigitsForeign)
                        iTotalDiscountValueForeign = iTotalPriceRetailForeign - iTotalPriceCustomerForeign
                        FromForeignToBase(True, False)
                        VATFromNetto(True)
                    Case ValueColumns.ForeignCurrencyIncVAT
                        iTotalPriceRetailIncVATForeign = Math.Round(iUnitPriceRetailIncVATForeign * iQuantitytmp, RoundDigitsForeign)
                        iTotalPriceCustomerIncVATForeign = Math.Round(iUnitPriceCustomerIncVATForeign * iQuantitytmp, RoundDigitsForeign)
                        iTotalDiscountValueIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign
                        FromForeignToBase(True, True)
                        VATFromBrutto(True)
                End Select
            ' The rate is already stored by the setter. Only the net columns are converted, in the
            ' direction ExRateBehavior picks, and VATFromNetto then rebuilds the gross amounts of
            ' both currencies from them.
            Case ValueType.ExRate
                Select Case ExRateBehavior
                    Case ExRateBehaviors.HoldForeignCurrency
                        FromForeignToBase(True, False)
                        VATFromNetto(True)
                    Case ExRateBehaviors.HoldBaseCurrency
                        FromBaseToForeign(True, False)
                        VATFromNetto(True)
                End Select
            ' The rate is already stored. Only VAT sides change, and both currencies are handled
            ' inside the chosen VAT routine without any currency conversion.
            Case ValueType.VatRate
                Select Case VatRateBehavior
                    Case VatRateBehaviors.HoldPricesExclVAT
                        VATFromNetto(True)
                    Case VatRateBehaviors.HoldPricesIncVAT
                        VATFromBrutto(True)
                End Select

        End Select
        ' Runs after every branch, including types that match no case, so the VAT difference
        ' properties always reflect the current amounts.
        CalculateVAT()
    End Sub

    ''' <summary>
    ''' Converts one base column into the matching foreign column. Each amount is converted and
    ''' rounded on its own, so foreign totals need not equal foreign unit × quantity exactly. For
    ''' example, with rate 25 and no ExRateDivide, base 250 gives 10.000 at three foreign digits.
    ''' </summary>
    Private Sub FromBaseToForeign(IncludeRetailPrice As Boolean, IncVAT As Boolean)
        If Not IncVAT Then
            ' ExRateDivide flips the operation. When it is True, base amounts are multiplied by
            ' the rate to get foreign ones.
            If Not ExRateDivide Then
                If IncludeRetailPrice Then
                    iTotalPriceRetailForeign = Math.Round(iTotalPriceRetail / ExRate, RoundDigitsForeign)
                    iUnitPriceRetailForeign = Math.Round(iUnitPriceRetail / ExRate, RoundDigitsForeign)
                End If
                iUnitPriceCustomerForeign = Math.Round(iUnitPriceCustomer / ExRate, RoundDigitsForeign)
                iUnitDiscountValueForeign = Math.Round(iUnitDiscountValue / ExRate, RoundDigitsForeign)
                iTotalPriceCustomerForeign = Math.Round(iTotalPriceCustomer / ExRate, RoundDigitsForeign)
                iTotalDiscountValueForeign = Math.Round(iTotalDiscountValue / ExRate, RoundDigitsForeign)
            Else
                If IncludeRetailPrice Then
                    iTotalPriceRetailForeign = Math.Round(iTotalPriceRetail * ExRate, RoundDigitsForeign)
                    iUnitPriceRetailForeign = Math.Round(iUnitPriceRetail * ExRate, RoundDigitsForeign)
                End If
                iUnitPriceCustomerForeign = Math.Round(iUnitPriceCustomer * ExRate, RoundDigitsForeign)
                iUnitDiscountValueForeign = Math.Round(iUnitDiscountValue * ExRate, RoundDigitsForeign)
                iTotalPriceCustomerForeign = Math.Round(iTotalPriceCustomer * ExRate, RoundDigitsForeign)
                iTotalDiscountValueForeign = Math.Round(iTotalDiscountValue * ExRate, RoundDigitsForeign)
            End If
        Else
            If Not ExRateDivide Then
                If IncludeRetailPrice Then
                    iTotalPriceRetailIncVATForeign = Math.Round(iTotalPriceRetailIncVAT / ExRate, RoundDigitsForeign)
                    iUnitPriceRetailIncVATForeign = Math.Round(iUnitPriceRetailIncVAT / ExRate, RoundDigitsForeign)
                End If
                iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceCustomerIncVAT / ExRate, RoundDigitsForeign)
                iUnitDiscountValueIncVATForeign = Math.Round(iUnitDiscountValueIncVAT / ExRate, RoundDigitsForeign)
                iTotalPriceCustomerIncVATForeign = Math.Round(iTotalPriceCustomerIncVAT / ExRate, RoundDigitsForeign)
                iTotalDiscountValueIncVATForeign = Math.Round(iTotalDiscountValueIncVAT / ExRate, RoundDigitsForeign)
            Else
                If IncludeRetailPrice Then
                    iTotalPriceRetailIncVATForeign = Math.Round(iTotalPriceRetailIncVAT * ExRate, RoundDigitsForeign)
                    iUnitPriceRetailIncVATForeign = Math.Round(iUnitPriceRetailIncVAT * ExRate, RoundDigitsForeign)
                End If
                iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceCustomerIncVAT * ExRate, RoundDigitsForeign)
                iUnitDiscountValueIncVATForeign = Math.Round(iUnitDiscountValueIncVAT * ExRate, RoundDigitsForeign)
                iTotalPriceCustomerIncVATForeign = Math.Round(iTotalPriceCustomerIncVAT * ExRate, RoundDigitsForeign)
                iTotalDiscountValueIncVATForeign = Math.Round(iTotalDiscountValueIncVAT * ExRate, RoundDigitsForeign)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Inverse of FromBaseToForeign, with results rounded to RoundDigits. For example, with rate 25
    ''' and no ExRateDivide, foreign 10 gives base 250.
    ''' </summary>
    Private Sub FromForeignToBase(IncludeRetailPrice As Boolean, IncVAT As Boolean)
        If Not IncVAT Then
            If Not ExRateDivide Then
                If IncludeRetailPrice Then
                    iTotalPriceRetail = Math.Round(iTotalPriceRetailForeign * ExRate, RoundDigits)
                    iUnitPriceRetail = Math.Round(iUnitPriceRetailForeign * ExRate, RoundDigits)
                End If
                iUnitPriceCustomer = Math.Round(iUnitPriceCustomerForeign * ExRate, RoundDigits)
                iUnitDiscountValue = Math.Round(iUnitDiscountValueForeign * ExRate, RoundDigits)
                iTotalPriceCustomer = Math.Round(iTotalPriceCustomerForeign * ExRate, RoundDigits)
                iTotalDiscountValue = Math.Round(iTotalDiscountValueForeign * ExRate, RoundDigits)
            Else
                If IncludeRetailPrice Then
                    iTotalPriceRetail = Math.Round(iTotalPriceRetailForeign / ExRate, RoundDigits)
                    iUnitPriceRetail = Math.Round(iUnitPriceRetailForeign / ExRate, RoundDigits)
                End If
                iUnitPriceCustomer = Math.Round(iUnitPriceCustomerForeign / ExRate, RoundDigits)
                iUnitDiscountValue = Math.Round(iUnitDiscountValueForeign / ExRate, RoundDigits)
                iTotalPriceCustomer = Math.Round(iTotalPriceCustomerForeign / ExRate, RoundDigits)
                iTotalDiscountValue = Math.Round(iTotalDiscountValueForeign / ExRate, RoundDigits)
            End If
        Else
            If Not ExRateDivide Then
                If IncludeRetailPrice Then
                    iTotalPriceRetailIncVAT = Math.Round(iTotalPriceRetailIncVATForeign * ExRate, RoundDigits)
                    iUnitPriceRetailIncVAT = Math.Round(iUnitPriceRetailIncVATForeign * ExRate, RoundDigits)
                End If
                iUnitPriceCustomerIncVAT = Math.Round(iUnitPriceCustomerIncVATForeign * ExRate, RoundDigits)
                iUnitDiscountValueIncVAT = Math.Round(iUnitDiscountValueIncVATForeign * ExRate, RoundDigits)
                iTotalPriceCustomerIncVAT = Math.Round(iTotalPriceCustomerIncVATForeign * ExRate, RoundDigits)
                iTotalDiscountValueIncVAT = Math.Round(iTotalDiscountValueIncVATForeign * ExRate, RoundDigits)
            Else
                If IncludeRetailPrice Then
                    iTotalPriceRetailIncVAT = Math.Round(iTotalPriceRetailIncVATForeign / ExRate, RoundDigits)
                    iUnitPriceRetailIncVAT = Math.Round(iUnitPriceRetailIncVATForeign / ExRate, RoundDigits)
                End If
                iUnitPriceCustomerIncVAT = Math.Round(iUnitPriceCustomerIncVATForeign / ExRate, RoundDigits)
                iUnitDiscountValueIncVAT = Math.Round(iUnitDiscountValueIncVATForeign / ExRate, RoundDigits)
                iTotalPriceCustomerIncVAT = Math.Round(iTotalPriceCustomerIncVATForeign / ExRate, RoundDigits)
                iTotalDiscountValueIncVAT = Math.Round(iTotalDiscountValueIncVATForeign / ExRate, RoundDigits)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds VAT by multiplying by 1 + rate/100. For example, net 100 at 21 percent gives 121. Each
    ''' currency is rounded to its own digits, and with IncludeRetailPrice False the gross retail
    ''' prices are left untouched.
    ''' </summary>
    Protected Sub VATFromNetto(IncludeRetailPrice As Boolean)
        Dim VATFactor As Double = 1 + (iVATRate / 100)
        If IncludeRetailPrice Then
            iTotalPriceRetailIncVAT = Math.Round(iTotalPriceRetail * VATFactor, RoundDigits)
            iUnitPriceRetailIncVAT = Math.Round(iUnitPriceRetail * VATFactor, RoundDigits)
        End If
        iUnitDiscountValueIncVAT = Math.Round(iUnitDiscountValue * VATFactor, RoundDigits)
        iTotalDiscountValueIncVAT = Math.Round(iTotalDiscountValue * VATFactor, RoundDigits)
        iUnitPriceCustomerIncVAT = Math.Round(iUnitPriceCustomer * VATFactor, RoundDigits)
        iTotalPriceCustomerIncVAT = Math.Round(iTotalPriceCustomer * VATFactor, RoundDigits)
        If IncludeRetailPrice Then
            iTotalPriceRetailIncVATForeign = Math.Round(iTotalPriceRetailForeign * VATFactor, RoundDigitsForeign)
            iUnitPriceRetailIncVATForeign = Math.Round(iUnitPriceRetailForeign * VATFactor, RoundDigitsForeign)
        End If
        iUnitDiscountValueIncVATForeign = Math.Round(iUnitDiscountValueForeign * VATFactor, RoundDigitsForeign)
        iTotalDiscountValueIncVATForeign = Math.Round(iTotalDiscountValueForeign * VATFactor, RoundDigitsForeign)
        iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceCustomerForeign * VATFactor, RoundDigitsForeign)
        iTotalPriceCustomerIncVATForeign = Math.Round(iTotalPriceCustomerForeign * VATFactor, RoundDigitsForeign)
    End Sub
    ''' <summary>
    ''' Removes VAT by dividing by the same factor, for example 121 / 1.21 = 100, in both
    ''' currencies. The net values are rounded separately from the gross ones, so a round trip can
    ''' drift by one unit in the last digit.
    ''' </summary>
    Private Sub VATFromBrutto(IncludeRetailPrice As Boolean)
        Dim VATFactor As Double = 1 + (iVATRate / 100)
        If IncludeRetailPrice Then
            iTotalPriceRetail = Math.Round(iTotalPriceRetailIncVAT / VATFactor, RoundDigits)
            iUnitPriceRetail = Math.Round(iUnitPriceRetailIncVAT / VATFactor, RoundDigits)
        End If
        iUnitDiscountValue = Math.Round(iUnitDiscountValueIncVAT / VATFactor, RoundDigits)
        iTotalDiscountValue = Math.Round(iTotalDiscountValueIncVAT / VATFactor, RoundDigits)

        iUnitPriceCustomer = Math.Round(iUnitPriceCustomerIncVAT / VATFactor, RoundDigits)
        iTotalPriceCustomer = Math.Round(iTotalPriceCustomerIncVAT / VATFactor, RoundDigits)

        If IncludeRetailPrice Then
            iTotalPriceRetailForeign = Math.Round(iTotalPriceRetailIncVATForeign / VATFactor, RoundDigitsForeign)
            iUnitPriceRetailForeign = Math.Round(iUnitPriceRetailIncVATForeign / VATFactor, RoundDigitsForeign)
        End If
        iUnitDiscountValueForeign = Math.Round(iUnitDiscountValueIncVATForeign / VATFactor, RoundDigitsForeign)
        iTotalDiscountValueForeign = Math.Round(iTotalDiscountValueIncVATForeign / VATFactor, RoundDigitsForeign)

        iUnitPriceCustomerForeign = Math.Round(iUnitPriceCustomerIncVATForeign / VATFactor, RoundDigitsForeign)
        iTotalPriceCustomerForeign = Math.Round(iTotalPriceCustomerIncVATForeign / VATFactor, RoundDigitsForeign)
    End Sub
    ''' <summary>
    ''' Each VAT amount is the difference between two values that are already rounded, so it is not
    ''' rounded again. For example, 121 − 100 gives 21, though Double subtraction can leave tiny
    ''' residues in other cases.
    ''' </summary>
    Protected Sub CalculateVAT()
        iVATUnitPriceRetail = iUnitPriceRetailIncVAT - iUnitPriceRetail
        iVATUnitPriceCustomer = iUnitPriceCustomerIncVAT - iUnitPriceCustomer
        iVATUnitDiscountValue = iUnitDiscountValueIncVAT - iUnitDiscountValue
        iVATTotalPriceRetail = iTotalPriceRetailIncVAT - iTotalPriceRetail
        iVATTotalPriceCustomer = iTotalPriceCustomerIncVAT - iTotalPriceCustomer
        iVATTotalDiscountValue = iTotalDiscountValueIncVAT - iTotalDiscountValue

        iVATUnitPriceRetailForeign = iUnitPriceRetailIncVATForeign - iUnitPriceRetailForeign
        iVATUnitPriceCustomerForeign = iUnitPriceCustomerIncVATForeign - iUnitPriceCustomerForeign
        iVATUnitDiscountValueForeign = iUnitDiscountValueIncVATForeign - iUnitDiscountValueForeign
        iVATTotalPriceRetailForeign = iTotalPriceRetailIncVATForeign - iTotalPriceRetailForeign
        iVATTotalPriceCustomerForeign = iTotalPriceCustomerIncVATForeign - iTotalPriceCustomerForeign
        iVATTotalDiscountValueForeign = iTotalDiscountValueIncVATForeign - iTotalDiscountValueForeign
    End Sub

    Private Sub CalculateCZECH(Value As Double, Type As ValueType, ByRef Overriden As Boolean)

    End Sub
    Private Sub CalculateSLOVAKIA(Value As Double, Type As ValueType, ByRef Overriden As Boolean)

    End Sub
    Private Sub CalculatePOLAND(Value As Double, Type As ValueType, ByRef Overriden As Boolean)

    End Sub

    ''' <summary>
    ''' Derived classes must supply default values. The second overload receives a
    ''' DocumentItemBaseData to load from.
    ''' </summary>
    Public MustOverride Sub LoadDefaults()
    Public MustOverride Sub LoadDefaults(Data As DocumentItemBaseData)

    ''' <summary>
    ''' Each amount property below follows one pattern. The getter returns the field. The setter
    ''' stores the raw value and calls Calculate with its type, which rounds it and rewrites the
    ''' dependent amounts.
    ''' </summary>
    Protected iUnitPriceRetail As Double = 0
    Public Property UnitPriceRetail As Double
        Get
            Return iUnitPriceRetail
        End Get
        Set(value As Double)
            ' Assignments made while events are being raised are dropped without any error, so
            ' reading the property back returns the value from before the assignment.
            If Not SuspendReceiveData Then
                iUnitPriceRetail = value
                Calculate(value, ValueType.UnitPriceRetail)
            End If
        End Set
    End Property
    Protected iUnitPriceRetailIncVAT As Double = 0
    Public Property UnitPriceRetailIncVAT As Double
        Get
            Return iUnitPriceRetailIncVAT
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitPriceRetailIncVAT = value
                Calculate(value, ValueType.UnitPriceRetailIncVAT)
            End If
        End Set
    End Property
    Protected iUnitPriceCustomer As Double = 0
    Public Property UnitPriceCustomer As Double
        Get
            Return iUnitPriceCustomer
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                ' Setting the customer price changes no retail price. The discount values and the
                ' percent follow from the difference against the current retail values.
                iUnitPriceCustomer = value
                Calculate(value, ValueType.UnitPriceCustomer)
            End If
        End Set
    End Property
    Protected iUnitPriceCustomerIncVAT As Double = 0
    Public Property UnitPriceCustomerIncVAT As Double
        Get
            Return iUnitPriceCustomerIncVAT
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitPriceCustomerIncVAT = value
                Calculate(value, ValueType.UnitPriceCustomerIncVAT)
            End If
        End Set
    End Property
    Protected iUnitDiscountValue As Double = 0
    Public Property UnitDiscountValue As Double
        Get
            Return iUnitDiscountValue
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitDiscountValue = value
                Calculate(value, ValueType.UnitDiscountValue)

            End If
        End Set
    End Property
    Protected iUnitDiscountValueIncVAT As Double = 0
    Public Property UnitDiscountValueIncVAT As Double
        Get
            Return iUnitDiscountValueIncVAT
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitDiscountValueIncVAT = value
                Calculate(value, ValueType.UnitDiscountValueIncVAT)
            End If
        End Set
    End Property
    Protected iTotalPriceRetail As Double = 0
    Public Property TotalPriceRetail As Double
        Get
            Return iTotalPriceRetail
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalPriceRetail = value
                Calculate(value, ValueType.TotalPriceRetail)
            End If
        End Set
    End Property
    Protected iTotalPriceRetailIncVAT As Double = 0
    Public Property TotalPriceRetailIncVAT As Double
        Get
            Return iTotalPriceRetailIncVAT
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalPriceRetailIncVAT = value
                Calculate(value, ValueType.TotalPriceRetailIncVAT)
            End If
        End Set
    End Property
    Protected iTotalPriceCustomer As Double = 0
    Public Property TotalPriceCustomer As Double
        Get
            Return iTotalPriceCustomer
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalPriceCustomer = value
                Calculate(value, ValueType.TotalPriceCustomer)
            End If
        End Set
    End Property
    Protected iTotalPriceCustomerIncVAT As Double = 0
    Public Property TotalPriceCustomerIncVAT As Double
        Get
            Return iTotalPriceCustomerIncVAT
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalPriceCustomerIncVAT = value
                Calculate(value, ValueType.TotalPriceCustomerIncVAT)
            End If
        End Set
    End Property
    Protected iTotalDiscountValue As Double = 0
    Public Property TotalDiscountValue As Double
        Get
            Return iTotalDiscountValue
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalDiscountValue = value
                Calculate(value, ValueType.TotalDiscountValue)
            End If
        End Set
    End Property
    Protected iTotalDiscountValueIncVAT As Double = 0
    Public Property TotalDiscountValueIncVAT As Double
        Get
            Return iTotalDiscountValueIncVAT
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalDiscountValueIncVAT = value
                Calculate(value, ValueType.TotalDiscountValueIncVAT)
            End If
        End Set
    End Property

    Protected iDiscountPercent As Double = 0
    Public Property DiscountPercent As Double
        Get
            Return iDiscountPercent
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                ' The percent must be stored before Calculate, because the DiscountPercent branch
                ' reads iDiscountPercent and ignores the passed value.
                iDiscountPercent = value
                Calculate(value, ValueType.DiscountPercent)
            End If
        End Set
    End Property
    Protected iQuantity As Double = 0
    Public Property Quantity As Double
        Get
            Return iQuantity
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                ' The sign is kept apart because every calculation uses the absolute quantity. For
                ' example, -2 sets QuantityNegative and produces totals for 2 units, while
                ' Quantity still returns -2.
                If value < 0 Then
                    iQuantityNegative = True
                Else
                    iQuantityNegative = False
                End If
                iQuantity = value
                Calculate(value, ValueType.Quantity)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Updated only by the Quantity setter, and left unchanged by ResetPrices.
    ''' </summary>
    Protected iQuantityNegative As Boolean = False
    Public ReadOnly Property QuantityNegative As Boolean
        Get
            Return iQuantityNegative
        End Get
    End Property

    ''' <summary>
    ''' The foreign amounts below behave like the base ones, but Calculate rounds them to
    ''' RoundDigitsForeign and converts them toward the base currency.
    ''' </summary>
    Protected iUnitPriceRetailForeign As Double = 0
    Public Property UnitPriceRetailForeign As Double
        Get
            Return iUnitPriceRetailForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitPriceRetailForeign = value
                Calculate(value, ValueType.UnitPriceRetailForeign)
            End If
        End Set
    End Property
    Protected iUnitPriceRetailIncVATForeign As Double = 0
    Public Property UnitPriceRetailIncVATForeign As Double
        Get
            Return iUnitPriceRetailIncVATForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitPriceRetailIncVATForeign = value
                Calculate(value, ValueType.UnitPriceRetailIncVATForeign)
            End If
        End Set
    End Property
    Protected iUnitPriceCustomerForeign As Double = 0
    Public Property UnitPriceCustomerForeign As Double
        Get
            Return iUnitPriceCustomerForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitPriceCustomerForeign = value
                Calculate(value, ValueType.UnitPriceCustomerForeign)
            End If
        End Set
    End Property
    Protected iUnitPriceCustomerIncVATForeign As Double = 0
    Public Property UnitPriceCustomerIncVATForeign As Double
        Get
            Return iUnitPriceCustomerIncVATForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitPriceCustomerIncVATForeign = value
                Calculate(value, ValueType.UnitPriceCustomerIncVATForeign)
            End If
        End Set
    End Property
    Protected iUnitDiscountValueForeign As Double = 0
    Public Property UnitDiscountValueForeign As Double
        Get
            Return iUnitDiscountValueForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitDiscountValueForeign = value
                Calculate(value, ValueType.UnitDiscountValueForeign)

            End If
        End Set
    End Property
    Protected iUnitDiscountValueIncVATForeign As Double = 0
    Public Property UnitDiscountValueIncVATForeign As Double
        Get
            Return iUnitDiscountValueIncVATForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitDiscountValueIncVATForeign = value
                Calculate(value, ValueType.UnitDiscountValueIncVATForeign)
            End If
        End Set
    End Property
    Protected iTotalPriceRetailForeign As Double = 0
    Public Property TotalPriceRetailForeign As Double
        Get
            Return iTotalPriceRetailForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalPriceRetailForeign = value
                Calculate(value, ValueType.TotalPriceRetailForeign)
            End If
        End Set
    End Property
    Protected iTotalPriceRetailIncVATForeign As Double = 0
    Public Property TotalPriceRetailIncVATForeign As Double
        Get
            Return iTotalPriceRetailIncVATForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalPriceRetailIncVATForeign = value
                Calculate(value, ValueType.TotalPriceRetailIncVATForeign)
            End If
        End Set
    End Property
    Protected iTotalPriceCustomerForeign As Double = 0
    Public Property TotalPriceCustomerForeign As Double
        Get
            Return iTotalPriceCustomerForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalPriceCustomerForeign = value
                Calculate(value, ValueType.TotalPriceCustomerForeign)
            End If
        End Set
    End Property
    Protected iTotalPriceCustomerIncVATForeign As Double = 0
    Public Property TotalPriceCustomerIncVATForeign As Double
        Get
            Return iTotalPriceCustomerIncVATForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalPriceCustomerIncVATForeign = value
                Calculate(value, ValueType.TotalPriceCustomerIncVATForeign)
            End If
        End Set
    End Property
    Protected iTotalDiscountValueForeign As Double = 0
    Public Property TotalDiscountValueForeign As Double
        Get
            Return iTotalDiscountValueForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalDiscountValueForeign = value
                Calculate(value, ValueType.TotalDiscountValueForeign)
            End If
        End Set
    End Property
    Protected iTotalDiscountValueIncVATForeign As Double = 0
    Public Property TotalDiscountValueIncVATForeign As Double
        Get
            Return iTotalDiscountValueIncVATForeign
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iTotalDiscountValueIncVATForeign = value
                Calculate(value, ValueType.TotalDiscountValueIncVATForeign)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The VAT difference properties below are read-only and are filled only by CalculateVAT at the
    ''' end of each calculation, or zeroed by ResetPrices.
    ''' </summary>
    Protected iVATUnitPriceRetail As Double = 0
    Public ReadOnly Property VATUnitPriceRetail As Double
        Get
            Return iVATUnitPriceRetail
        End Get
    End Property
    Protected iVATUnitPriceCustomer As Double = 0
    ''' <summary>
    ''' Declared without an As clause, so its type is Object and it returns the Double value boxed.
    ''' The VAT properties that follow are declared the same way.
    ''' </summary>
    Public ReadOnly Property VATUnitPriceCustomer
        Get
            Return iVATUnitPriceCustomer
        End Get
    End Property
    Protected iVATUnitDiscountValue As Double = 0
    Public ReadOnly Property VATUnitDiscountValue
        Get
            Return iVATUnitDiscountValue
        End Get
    End Property
    Protected iVATTotalPriceRetail As Double = 0
    Public ReadOnly Property VATTotalPriceRetail
        Get
            Return iVATTotalPriceRetail
        End Get
    End Property
    Protected iVATTotalPriceCustomer As Double = 0
    Public ReadOnly Property VATTotalPriceCustomer
        Get
            Return iVATTotalPriceCustomer
        End Get
    End Property
    Protected iVATTotalDiscountValue As Double = 0
    Public ReadOnly Property VATTotalDiscountValue
        Get
            Return iVATTotalDiscountValue
        End Get
    End Property
    Protected iVATUnitPriceRetailForeign As Double = 0
    Public ReadOnly Property VATUnitPriceRetailForeign
        Get
            Return iVATUnitPriceRetailForeign
        End Get
    End Property
    Protected iVATUnitPriceCustomerForeign As Double = 0
    Public ReadOnly Property VATUnitPriceCustomerForeign
        Get
            Return iVATUnitPriceCustomerForeign
        End Get
    End Property
    Protected iVATUnitDiscountValueForeign As Double = 0
    Public ReadOnly Property VATUnitDiscountValueForeign
        Get
            Return iVATUnitDiscountValueForeign
        End Get
    End Property
    Protected iVATTotalPriceRetailForeign As Double = 0
    Public ReadOnly Property VATTotalPriceRetailForeign
        Get
            Return iVATTotalPriceRetailForeign
        End Get
    End Property
    Protected iVATTotalPriceCustomerForeign As Double = 0
    Public ReadOnly Property VATTotalPriceCustomerForeign
        Get
            Return iVATTotalPriceCustomerForeign
        End Get
    End Property
    Protected iVATTotalDiscountValueForeign As Double = 0
    Public ReadOnly Property VATTotalDiscountValueForeign
        Get
            Return iVATTotalDiscountValueForeign
        End Get
    End Property
    ''' <summary>
    ''' Stored only: it takes no part in any calculation and raises no event, but it still ignores
    ''' assignments during event raising.
    ''' </summary>
    Protected iUnitPurchasePrice As Double = 0
    Public Property UnitPurchasePrice As Double
        Get
            Return iUnitPurchasePrice
        End Get
        Set(value As Double)
            If Not SuspendReceiveData Then
                iUnitPurchasePrice = value
            End If
        End Set
    End Property


#Region "Dispose"

    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Holds no resources of its own and only marks the instance disposed. Derived classes may
    ''' override it to release theirs.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                ' no other dispose available
            End If
        End If
        disposedValue = True
    End Sub


#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passes True so that overrides know they are called from code rather than from
        ' finalization.
        Dispose(True)
    End Sub
#End Region

#End Region

End Class
End Namespace
