' Keeps one document line's prices consistent across base and foreign currency, with and without
' VAT, as unit and total amounts plus a discount. Setting any price, discount, quantity, VAT rate
' or exchange rate stores the value and calls Calculate. Calculate records which column was
' edited, runs the country hook and then CalculateGENERAL, and raises ValuesChanged.
' CalculateGENERAL rebuilds the edited group, converts it to the other currency with
' FromBaseToForeign or FromForeignToBase, derives the other VAT side with VATFromNetto or
' VATFromBrutto, and ends with CalculateVAT. SuspendReceiveData makes the calculated setters
' ignore writes while listeners run, and SuspendCalculation lets callers load fields without any
' recalculation.
Imports Ixleza.ElvaLia.Culture
Imports System.ComponentModel

Namespace Documents
    ''' <summary>
    ''' Derived classes must implement both LoadDefaults overloads. All calculated state lives in
    ''' the protected fields below, so a subclass can write them directly without going through
    ''' Calculate, and can then call VATFromNetto, CalculateVAT or RaiseEvents to bring the rest in
    ''' line and notify listeners.
    ''' </summary>
    Public MustInherit Class DocumentItemBase
        Implements IDisposable

#Region "Sub-classes"
        ''' <summary>
        ''' Chooses which side is kept when ExRate changes. HoldForeignCurrency recomputes the base
        ''' amounts from the foreign ones; HoldBaseCurrency recomputes the foreign amounts from the
        ''' base ones. The Description texts can be read through DescriptionAttribute.
        ''' </summary>
        Public Enum ExRateBehaviors
            <Description("Keep foreign currency")> HoldForeignCurrency
            <Description("Keep system currency")> HoldBaseCurrency
        End Enum

        ''' <summary>
        ''' Chooses which side is kept when VATRate changes. HoldPricesExclVAT rebuilds the incl.
        ''' VAT amounts from the net ones through VATFromNetto; HoldPricesIncVAT rebuilds the net
        ''' amounts from the incl. VAT ones through VATFromBrutto.
        ''' </summary>
        Public Enum VatRateBehaviors
            <Description("Keep price excl. VAT")> HoldPricesExclVAT
            <Description("Keep price incl. VAT")> HoldPricesIncVAT
        End Enum

        ''' <summary>
        ''' Chooses what stays fixed when a retail price is edited. HoldCustomerPrice keeps the
        ''' customer unit price and recomputes the discount value and percent. HoldCustomerDiscount
        ''' keeps the percent and recomputes the customer price from the new retail price.
        ''' </summary>
        Public Enum RetailPriceBehaviors
            <Description("Keep customer price")> HoldCustomerPrice
            <Description("Keep customer discount")> HoldCustomerDiscount
        End Enum

        ''' <summary>
        ''' Names every input Calculate can receive, and each calculated setter passes its own
        ''' member. _na is the starting LastChangedValue and matches no branch in CalculateGENERAL,
        ''' so only CalculateVAT runs for it.
        ''' </summary>
        Public Enum ValueType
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

            ''' <summary>
            ''' The Foreign members mirror the base ones. They are rounded to RoundDigitsForeign,
            ''' and after an edit they are converted toward the base amounts rather than the other
            ''' way round.
            ''' </summary>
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

            ''' <summary>
            ''' These four are not tied to a column. The LastChangedValue setter leaves
            ''' LastChangedValueColumn unchanged for them, and CalculateGENERAL uses that earlier
            ''' column to pick which prices drive the recalculation.
            ''' </summary>
            DiscountPercent
            Quantity

            VatRate
            ExRate
        End Enum

        ''' <summary>
        ''' Groups the price members by currency and VAT side. LastChangedValue maps each edited
        ''' price to one of these groups, and the DiscountPercent and Quantity branches use it to
        ''' pick the source group. _other is treated like BaseCurrency.
        ''' </summary>
        Public Enum ValueColumns
            _other
            BaseCurrency
            BaseCurrencyIncVAT
            ForeignCurrency
            ForeignCurrencyIncVAT
        End Enum
#End Region

#Region "Deklarace lokálních promìnných"
        ''' <summary>
        ''' Raised by the configuration setters and by VATRate. Handlers receive the item itself;
        ''' the calculated setters do not raise it.
        ''' </summary>
        Public Event PropertyChanged(PC As DocumentItemBase)
        ''' <summary>
        ''' Raised at the end of every Calculate call, including calls made while SuspendCalculation
        ''' is True, and also by RaiseEvents.
        ''' </summary>
        Public Event ValuesChanged(PC As DocumentItemBase)

        ''' <summary>
        ''' True only while ValuesChanged or RaiseEvents notifies listeners. During that time every
        ''' calculated setter exits at once, so a handler that writes a value back cannot start a
        ''' nested calculation. Configuration setters such as RoundDigits or CountryModel do not
        ''' check this flag.
        ''' </summary>
        Protected SuspendReceiveData As Boolean = False
        ''' <summary>
        ''' Calculate dispatches on this model, and CzechRepublic is the default.
        ''' </summary>
        Protected iCountryModel As CountryModels = CountryModels.CzechRepublic
        ''' <summary>
        ''' Only stored and exposed; no calculation in this class reads it.
        ''' </summary>
        Protected iCountryModelV2 As CountryModels = CountryModels.CzechRepublic

        ''' <summary>
        ''' The base currency has no public setter, so only derived classes assign it.
        ''' </summary>
        Protected iIDCurrencyBase As Currencies = Currencies._notset
        Protected iIDCurrencyForeign As Currencies = Currencies._notset
        ''' <summary>
        ''' Held as a percentage, not a fraction: 21 gives the multiplier 1.21 in VATFromNetto and
        ''' VATFromBrutto.
        ''' </summary>
        Protected iVATRate As Double = 0
        ''' <summary>
        ''' Holds -1 until a value is assigned, and no calculation reads it.
        ''' </summary>
        Protected iIDMeasurementUnit As Integer = -1

        ''' <summary>
        ''' Defaults to 1, so foreign amounts equal the base ones (rounded to three digits) until a
        ''' rate is set. With Double arithmetic, a rate of 0 makes the division paths yield
        ''' infinity, or NaN for a zero amount.
        ''' </summary>
        Protected iExRate As Double = 1
        ''' <summary>
        ''' When False, foreign = base / ExRate and base = foreign * ExRate; True swaps the two
        ''' operations. Example with False and a rate of 25: base 100 becomes foreign 4.000.
        ''' </summary>
        Protected iExRateDivide As Boolean = False
        ''' <summary>
        ''' Decimal places for base-currency amounts. Math.Round uses banker's rounding by default,
        ''' so an exact 0.125 becomes 0.12, not 0.13.
        ''' </summary>
        Protected iRoundDigits As Integer = 2
        ''' <summary>
        ''' Decimal places for foreign amounts, one more than the base default.
        ''' </summary>
        Protected iRoundDigitsForeign As Integer = 3

        ''' <summary>
        ''' The defaults keep the discount percent on retail edits, keep the foreign amounts on rate
        ''' changes, and keep the net prices on VAT changes.
        ''' </summary>
        Protected iRetailPriceBehavior As RetailPriceBehaviors = RetailPriceBehaviors.HoldCustomerDiscount
        Protected iExRateBehavior As ExRateBehaviors = ExRateBehaviors.HoldForeignCurrency
        Protected iVatRateBehavior As VatRateBehaviors = VatRateBehaviors.HoldPricesExclVAT

        ''' <summary>
        ''' When True, Calculate skips recalculation and LastChangedValue tracking. The setters
        ''' still store the raw, unrounded value and ValuesChanged still fires, so fields can be
        ''' loaded one by one without each write recomputing the others.
        ''' </summary>
        Public Property SuspendCalculation As Boolean = False
        ''' <summary>
        ''' The last ValueType passed to Calculate. It is written only through the LastChangedValue
        ''' setter, which keeps LastChangedValueColumn in step with it.
        ''' </summary>
        Private internal_LastChangedValue As ValueType = ValueType._na
        ''' <summary>
        ''' Public and settable, so a caller can choose the driving column before changing
        ''' DiscountPercent or Quantity.
        ''' </summary>
        Public Property LastChangedValueColumn As ValueColumns = ValueColumns._other

        ''' <summary>
        ''' Net base-currency amounts. Each has an IncVAT twin that VATFromNetto sets to the net
        ''' amount times 1 + VATRate/100, or from which VATFromBrutto derives the net amount.
        ''' </summary>
        Protected iUnitPriceRetail As Double = 0
        Protected iUnitPriceRetailIncVAT As Double = 0

        Protected iUnitPriceCustomer As Double = 0
        Protected iUnitPriceCustomerIncVAT As Double = 0
        Protected iUnitDiscountValue As Double = 0
        Protected iUnitDiscountValueIncVAT As Double = 0

        ''' <summary>
        ''' A total is normally the unit amount times the absolute quantity. Branches that start
        ''' from a total derive the unit amount by division instead.
        ''' </summary>
        Protected iTotalPriceRetail As Double = 0
        Protected iTotalPriceRetailIncVAT As Double = 0

        Protected iTotalPriceCustomer As Double = 0
        Protected iTotalPriceCustomerIncVAT As Double = 0
        Protected iTotalDiscountValue As Double = 0
        Protected iTotalDiscountValueIncVAT As Double = 0

        ''' <summary>
        ''' One percentage shared by all four columns, so it applies to base and foreign, net and
        ''' incl. VAT prices alike.
        ''' </summary>
        Protected iDiscountPercent As Double = 0
        ''' <summary>
        ''' Keeps its sign, but every total is computed from the absolute value, and the sign shows
        ''' only through iQuantityNegative. Example: a quantity of -2 at unit price 50 gives a total
        ''' of 100 and QuantityNegative True.
        ''' </summary>
        Protected iQuantity As Double = 0
        Protected iQuantityNegative As Boolean = False

        ''' <summary>
        ''' Foreign mirrors of the base fields, rounded to RoundDigitsForeign.
        ''' </summary>
        Protected iUnitPriceRetailForeign As Double = 0
        Protected iUnitPriceRetailIncVATForeign As Double = 0

        Protected iUnitPriceCustomerForeign As Double = 0
        Protected iUnitPriceCustomerIncVATForeign As Double = 0
        Protected iUnitDiscountValueForeign As Double = 0
        Protected iUnitDiscountValueIncVATForeign As Double = 0

        Protected iTotalPriceRetailForeign As Double = 0
        Protected iTotalPriceRetailIncVATForeign As Double = 0

        Protected iTotalPriceCustomerForeign As Double = 0
        Protected iTotalPriceCustomerIncVATForeign As Double = 0
        Protected iTotalDiscountValueForeign As Double = 0
        Protected iTotalDiscountValueIncVATForeign As Double = 0

        ''' <summary>
        ''' VAT amounts, filled only by CalculateVAT as incl. VAT minus net for each pair.
        ''' </summary>
        Protected iVATUnitPriceRetail As Double = 0
        Protected iVATUnitPriceCustomer As Double = 0
        Protected iVATUnitDiscountValue As Double = 0
        Protected iVATTotalPriceRetail As Double = 0
        Protected iVATTotalPriceCustomer As Double = 0
        Protected iVATTotalDiscountValue As Double = 0

        Protected iVATUnitPriceRetailForeign As Double = 0
        Protected iVATUnitPriceCustomerForeign As Double = 0
        Protected iVATUnitDiscountValueForeign As Double = 0
        Protected iVATTotalPriceRetailForeign As Double = 0
        Protected iVATTotalPriceCustomerForeign As Double = 0
        Protected iVATTotalDiscountValueForeign As Double = 0

        ''' <summary>
        ''' Stored only; no calculation reads or updates it.
        ''' </summary>
        Protected iUnitPurchasePrice As Double = 0
#End Region

        ''' <summary>
        ''' Derived classes set their starting values here; the second overload receives a
        ''' DocumentItemBaseData to start from.
        ''' </summary>
        Public MustOverride Sub LoadDefaults()
        Public MustOverride Sub LoadDefaults(Data As DocumentItemBaseData)

        ''' <summary>
        ''' Lets derived classes notify listeners after writing fields directly. Both events fire
        ''' with SuspendReceiveData True, so any write from a handler to a calculated property is
        ''' ignored. Finally clears the flag even when a handler throws, and the exception is passed
        ''' on.
        ''' </summary>
        Protected Sub RaiseEvents()
            SuspendReceiveData = True

            Try
                ' PropertyChanged always fires before ValuesChanged here.
                RaiseEvent PropertyChanged(Me)
                RaiseEvent ValuesChanged(Me)

            Catch ex As Exception
                Throw ex
            Finally
                SuspendReceiveData = False
            End Try
        End Sub

        ''' <summary>
        ''' Zeroes every price, discount, VAT amount and the quantity, sets ExRate back to 1, and
        ''' clears VATRate, DiscountPercent and UnitPurchasePrice. It writes the fields directly, so
        ''' no Calculate call and no event follows. Currencies, rounding digits, behaviors, country
        ''' models, iQuantityNegative and LastChangedValueColumn keep their values.
        ''' </summary>
        Protected Sub ResetPrices()
            Try
                ' Finally sets SuspendCalculation to False, so a caller that had it True before
                ' this call finds it False afterwards.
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

                ' Reset to 1, not 0, so conversions after a reset still divide by a non-zero rate.
                iExRate = 1
                iDiscountPercent = 0
                iVATRate = 0
                iUnitPurchasePrice = 0

            Catch ex As Exception
                Throw ex
            Finally
                SuspendCalculation = False
            End Try
        End Sub

#Region "Properties"
        ''' <summary>
        ''' Changing the model affects only later Calculate calls; existing amounts are not
        ''' recomputed.
        ''' </summary>
        Public Property CountryModel() As CountryModels
            Get
                Return iCountryModel
            End Get
            Set(ByVal nV As CountryModels)
                iCountryModel = nV
                RaiseEvent PropertyChanged(Me)
            End Set
        End Property

        Public Property CountryModelV2() As CountryModels
            Get
                Return iCountryModelV2
            End Get
            Set(ByVal nV As CountryModels)
                iCountryModelV2 = nV
                RaiseEvent PropertyChanged(Me)
            End Set
        End Property

        Public ReadOnly Property IDCurrencyBase() As Currencies
            Get
                Return iIDCurrencyBase
            End Get
        End Property

        ''' <summary>
        ''' Only records the currency; no amount is converted.
        ''' </summary>
        Public Property IDCurrencyForeign() As Currencies
            Get
                Return iIDCurrencyForeign
            End Get
            Set(ByVal nV As Currencies)
                iIDCurrencyForeign = nV
                RaiseEvent PropertyChanged(Me)
            End Set
        End Property

        Public Property VATRate() As Double
            Get
                Return iVATRate
            End Get
            Set(ByVal nV As Double)
                ' Ignored while listeners are being notified.
                If SuspendReceiveData Then Exit Property

                ' The field is set before Calculate so that VATFromNetto or VATFromBrutto uses the
                ' new rate. PropertyChanged fires afterwards, outside the SuspendReceiveData
                ' window, so handler writes are accepted there.
                iVATRate = nV
                Calculate(nV, ValueType.VatRate)
                RaiseEvent PropertyChanged(Me)
            End Set
        End Property

        Public Property IDMeasurementUnit() As Integer
            Get
                Return iIDMeasurementUnit
            End Get
            Set(ByVal nV As Integer)
                ' Stored only; no calculation uses it.
                iIDMeasurementUnit = nV
                RaiseEvent PropertyChanged(Me)
            End Set
        End Property

        Public Property ExRate() As Double
            Get
                Return iExRate
            End Get
            Set(ByVal nV As Double)
                ' Ignored while listeners are being notified.
                If SuspendReceiveData Then Exit Property

                ' Unlike VATRate, this setter raises no PropertyChanged; only the ValuesChanged
                ' from Calculate fires. Example with HoldForeignCurrency and ExRateDivide False:
                ' foreign net 4.000 at a new rate of 26 gives base 104.00.
                iExRate = nV
                Calculate(nV, ValueType.ExRate)
            End Set
        End Property

        ''' <summary>
        ''' Has no setter, so derived classes change iExRateDivide directly.
        ''' </summary>
        Public ReadOnly Property ExRateDivide() As Boolean
            Get
                Return iExRateDivide
            End Get
        End Property

        Public Property RoundDigits() As Integer
            Get
                Return iRoundDigits
            End Get
            Set(ByVal nV As Integer)
                ' Affects only amounts rounded in later calculations; stored amounts keep their
                ' old precision until recomputed.
                iRoundDigits = nV
                RaiseEvent PropertyChanged(Me)
            End Set
        End Property

        Public Property RoundDigitsForeign() As Integer
            Get
                Return iRoundDigitsForeign
            End Get
            Set(ByVal nV As Integer)
                iRoundDigitsForeign = nV
                RaiseEvent PropertyChanged(Me)
            End Set
        End Property

        Public Property RetailPriceBehavior() As RetailPriceBehaviors
            Get
                Return iRetailPriceBehavior
            End Get
            Set(ByVal nV As RetailPriceBehaviors)
                ' Read only when a retail price is edited in CalculateGENERAL.
                iRetailPriceBehavior = nV
                RaiseEvent PropertyChanged(Me)
            End Set
        End Property

        Public Property ExRateBehavior() As ExRateBehaviors
            Get
                Return iExRateBehavior
            End Get
            Set(ByVal nV As ExRateBehaviors)
                ' Read only when ExRate changes.
                iExRateBehavior = nV
                RaiseEvent PropertyChanged(Me)
            End Set
        End Property

        Public Property VatRateBehavior() As VatRateBehaviors
            Get
                Return iVatRateBehavior
            End Get
            Set(ByVal nV As VatRateBehaviors)
                ' Read only when VATRate changes.
                iVatRateBehavior = nV
                RaiseEvent PropertyChanged(Me)
            End Set
        End Property

        Public Property LastChangedValue() As ValueType
            Get
                Return internal_LastChangedValue
            End Get
            Set(ByVal nV As ValueType)
                ' Set by Calculate before each calculation, and also settable by callers.
                internal_LastChangedValue = nV

                ' Maps each price member to its column. Unit and total, retail, customer and
                ' discount members on the same currency and VAT side share one column. _na,
                ' DiscountPercent, Quantity, VatRate and ExRate match no case, so the column from
                ' the previous price edit stays in place and later drives those recalculations.
                Select Case nV
                    Case ValueType.UnitPriceRetail,
                         ValueType.UnitPriceCustomer,
                         ValueType.UnitDiscountValue,
                         ValueType.TotalPriceRetail,
                         ValueType.TotalPriceCustomer,
                         ValueType.TotalDiscountValue

                        LastChangedValueColumn = ValueColumns.BaseCurrency

                    Case ValueType.UnitPriceRetailIncVAT,
                         ValueType.UnitPriceCustomerIncVAT,
                         ValueType.UnitDiscountValueIncVAT,
                         ValueType.TotalPriceRetailIncVAT,
                         ValueType.TotalPriceCustomerIncVAT,
                         ValueType.TotalDiscountValueIncVAT

                        LastChangedValueColumn = ValueColumns.BaseCurrencyIncVAT

                    Case ValueType.UnitPriceRetailForeign,
                         ValueType.UnitPriceCustomerForeign,
                         ValueType.UnitDiscountValueForeign,
                         ValueType.TotalPriceRetailForeign,
                         ValueType.TotalPriceCustomerForeign,
                         ValueType.TotalDiscountValueForeign

                        LastChangedValueColumn = ValueColumns.ForeignCurrency

                    Case ValueType.UnitPriceRetailIncVATForeign,
                         ValueType.UnitPriceCustomerIncVATForeign,
                         ValueType.UnitDiscountValueIncVATForeign,
                         ValueType.TotalPriceRetailIncVATForeign,
                         ValueType.TotalPriceCustomerIncVATForeign,
                         ValueType.TotalDiscountValueIncVATForeign

                        LastChangedValueColumn = ValueColumns.ForeignCurrencyIncVAT
                End Select
            End Set
        End Property
#End Region

        ''' <summary>
        ''' The shared path for every calculated setter. With SuspendCalculation False, it records
        ''' the edited member, lets the country hook handle it, and falls back to CalculateGENERAL
        ''' unless the hook sets Overriden. In every case it then raises ValuesChanged with
        ''' SuspendReceiveData True. Finally clears that flag even if a calculation or a handler
        ''' throws.
        ''' </summary>
        Private Sub Calculate(ByVal Value As Double, ByVal Type As ValueType)
            Try
                Dim Overriden As Boolean = False
                If Not SuspendCalculation Then
                    ' Recorded before dispatch. For price members this also moves
                    ' LastChangedValueColumn to the edited column.
                    LastChangedValue = Type

                    ' Dispatch reads CountryModel only, never CountryModelV2.
                    Select Case iCountryModel
                        Case CountryModels.CzechRepublic
                            CalculateCZECH(Value, Type, Overriden)

                        Case CountryModels.Slovakia
                            CalculateSLOVAKIA(Value, Type, Overriden)

                        Case CountryModels.Poland
                            CalculatePOLAND(Value, Type, Overriden)

                        ' For a model without a hook, CalculateGENERAL runs here and, because
                        ' Overriden stays False, runs once more at the next step with the same
                        ' Value.
                        Case Else
                            CalculateGENERAL(Value, Type)
                    End Select

                    ' The country hooks receive Overriden by reference, and unless one sets it
                    ' True the general calculation follows.
                    If Not Overriden Then CalculateGENERAL(Value, Type)
                End If

                ' Set only around the event, so handlers cannot re-enter the calculated setters.
                SuspendReceiveData = True
                RaiseEvent ValuesChanged(Me)

            Catch ex As Exception
                Throw ex
            Finally
                SuspendReceiveData = False
            End Try
        End Sub

#Region "Calculation Methods"
        ''' <summary>
        ''' Recomputes all amounts from the edited member Type. Each price branch rounds Value,
        ''' rebuilds the other members on its own currency and VAT side, converts that side to the
        ''' other currency, and then derives the opposite VAT side for both currencies. Branches
        ''' that divide a total by the quantity get infinity or NaN when the quantity is 0, and
        ''' Math.Round keeps those values.
        ''' </summary>
        Private Sub CalculateGENERAL(ByVal Value As Double, ByVal Type As ValueType)
            Dim VatMultiplyer As Double = iVATRate / 100
            ' Totals are built from the absolute quantity, and the sign lives only in
            ' iQuantityNegative.
            Dim QuantityPositive As Double = Math.Abs(iQuantity)

            With Me
                Select Case Type
                    ' The retail unit price was edited, so the retail total follows, and
                    ' RetailPriceBehavior decides whether the customer price or the discount
                    ' percent is kept.
                    Case ValueType.UnitPriceRetail
                        iUnitPriceRetail = Math.Round(Value, RoundDigits)
                        ' The product of a rounded unit price and the quantity is stored without a
                        ' further round.
                        iTotalPriceRetail = iUnitPriceRetail * QuantityPositive

                        Select Case RetailPriceBehavior
                            ' Customer price kept, so the discount value and percent follow.
                            ' Example: customer 85 with retail raised to 120 gives a discount of
                            ' 35 and a percent of round(100 / 120 * 35, 2) = 29.17. A retail price
                            ' of 0 makes the percent infinite or NaN.
                            Case RetailPriceBehaviors.HoldCustomerPrice
                                iUnitPriceCustomer = iUnitPriceCustomer
                                iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                                iDiscountPercent = Math.Round(100 / iUnitPriceRetail * (iUnitPriceRetail - iUnitPriceCustomer), 2)

                            ' Percent kept. Example: retail 100 at 15 % gives customer 85.00 and a
                            ' discount of 15; with quantity 3 the totals below become 255 and 45.
                            Case RetailPriceBehaviors.HoldCustomerDiscount
                                iUnitPriceCustomer = Math.Round(iUnitPriceRetail - (((iUnitPriceRetail / 100) * iDiscountPercent)), RoundDigits)
                                iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                                iDiscountPercent = iDiscountPercent
                        End Select

                        iTotalPriceCustomer = iUnitPriceCustomer * QuantityPositive
                        iTotalDiscountValue = iUnitDiscountValue * QuantityPositive

                        ' The net base side was edited, so its foreign mirror is converted first,
                        ' and VATFromNetto then builds the incl. VAT side of both currencies from
                        ' the net values. In the reverse order, the foreign incl. VAT amounts
                        ' would come from stale foreign net ones.
                        FromBaseToForeign(True, False)
                        VATFromNetto(True)

                    ' Same flow on the incl. VAT side. FromBaseToForeign converts the incl. VAT
                    ' amounts, then VATFromBrutto divides both currencies by 1 + VATRate/100 to
                    ' get the net ones, e.g. 121 at 21 % gives net 100.
                    Case ValueType.UnitPriceRetailIncVAT
                        iUnitPriceRetailIncVAT = Math.Round(Value, RoundDigits)
                        iTotalPriceRetailIncVAT = iUnitPriceRetailIncVAT * QuantityPositive

                        Select Case RetailPriceBehavior
                            Case RetailPriceBehaviors.HoldCustomerPrice
                                iUnitPriceCustomerIncVAT = iUnitPriceCustomerIncVAT
                                iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                                iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVAT * (iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT), 2)

                            Case RetailPriceBehaviors.HoldCustomerDiscount
                                iUnitPriceCustomerIncVAT = Math.Round(iUnitPriceRetailIncVAT - (((iUnitPriceRetailIncVAT / 100) * iDiscountPercent)), RoundDigits)
                                iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                                iDiscountPercent = iDiscountPercent
                        End Select

                        iTotalPriceCustomerIncVAT = iUnitPriceCustomerIncVAT * QuantityPositive
                        iTotalDiscountValueIncVAT = iUnitDiscountValueIncVAT * QuantityPositive
                        FromBaseToForeign(True, True)
                        VATFromBrutto(True)

                    ' The retail total was edited. The unit price is the total over the absolute
                    ' quantity, rounded, so 300 over a quantity of 3 gives 100. The rest matches
                    ' the unit-price branch.
                    Case ValueType.TotalPriceRetail
                        iTotalPriceRetail = Math.Round(Value, RoundDigits)
                        iUnitPriceRetail = Math.Round(iTotalPriceRetail / QuantityPositive, RoundDigits)

                        Select Case RetailPriceBehavior
                            Case RetailPriceBehaviors.HoldCustomerPrice
                                iUnitPriceCustomer = iUnitPriceCustomer
                                iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                                iDiscountPercent = Math.Round(100 / iUnitPriceRetail * (iUnitPriceRetail - iUnitPriceCustomer), 2)

                            Case RetailPriceBehaviors.HoldCustomerDiscount
                                iUnitPriceCustomer = Math.Round(iUnitPriceRetail - (((iUnitPriceRetail / 100) * iDiscountPercent)), RoundDigits)
                                iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                                iDiscountPercent = iDiscountPercent
                        End Select

                        iTotalPriceCustomer = iUnitPriceCustomer * QuantityPositive
                        iTotalDiscountValue = iUnitDiscountValue * QuantityPositive

                        FromBaseToForeign(True, False)
                        VATFromNetto(True)

                    ' The incl. VAT retail total was edited, so the unit price is derived by
                    ' division and the incl. VAT flow of the unit branch follows.
                    Case ValueType.TotalPriceRetailIncVAT
                        iTotalPriceRetailIncVAT = Math.Round(Value, RoundDigits)
                        iUnitPriceRetailIncVAT = Math.Round(iTotalPriceRetailIncVAT / QuantityPositive, RoundDigits)

                        Select Case RetailPriceBehavior
                            Case RetailPriceBehaviors.HoldCustomerPrice
                                iUnitPriceCustomerIncVAT = iUnitPriceCustomerIncVAT
                                iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                                ' Here the percent comes from the totals, using the incl. VAT
                                ' customer total as it stood before this edit, because that total
                                ' is only recomputed further down.
                                iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVAT * (iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT), 2)

                            Case RetailPriceBehaviors.HoldCustomerDiscount
                                iUnitPriceCustomerIncVAT = Math.Round(iUnitPriceRetailIncVAT - (((iUnitPriceRetailIncVAT / 100) * iDiscountPercent)), RoundDigits)
                                iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                                iDiscountPercent = iDiscountPercent
                        End Select

                        iTotalPriceCustomerIncVAT = iUnitPriceCustomerIncVAT * QuantityPositive
                        iTotalDiscountValueIncVAT = iUnitDiscountValueIncVAT * QuantityPositive

                        FromBaseToForeign(True, True)
                        VATFromBrutto(True)

                    ' The customer price was edited while retail stays. The discount value and
                    ' percent follow, and the calls below pass IncludeRetailPrice False, leaving
                    ' every retail amount untouched. Example: retail 100 and customer 90 give a
                    ' discount of 10 and a percent of 10.
                    Case ValueType.UnitPriceCustomer
                        iUnitPriceCustomer = Math.Round(Value, RoundDigits)
                        iTotalPriceCustomer = iUnitPriceCustomer * QuantityPositive
                        iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                        ' The total discount comes from the stored retail total, not from the unit
                        ' discount times the quantity.
                        iTotalDiscountValue = iTotalPriceRetail - iTotalPriceCustomer
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetail * (iUnitPriceRetail - iUnitPriceCustomer), 2)
                        FromBaseToForeign(False, False)
                        VATFromNetto(False)

                    ' Incl. VAT counterpart: the percent is measured on the incl. VAT prices, and
                    ' the net side is rebuilt by VATFromBrutto.
                    Case ValueType.UnitPriceCustomerIncVAT
                        iUnitPriceCustomerIncVAT = Math.Round(Value, RoundDigits)
                        iTotalPriceCustomerIncVAT = iUnitPriceCustomerIncVAT * QuantityPositive
                        iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                        iTotalDiscountValueIncVAT = iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVAT * (iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT), 2)
                        FromBaseToForeign(False, True)
                        VATFromBrutto(False)

                    ' The customer total was edited. The unit price is the total over the absolute
                    ' quantity, and the percent uses totals, so a retail total of 300 and a
                    ' customer total of 270 give 10.00.
                    Case ValueType.TotalPriceCustomer
                        iTotalPriceCustomer = Math.Round(Value, RoundDigits)
                        iUnitPriceCustomer = Math.Round(iTotalPriceCustomer / QuantityPositive, RoundDigits)
                        iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                        iTotalDiscountValue = iTotalPriceRetail - iTotalPriceCustomer
                        iDiscountPercent = Math.Round(100 / iTotalPriceRetail * (iTotalPriceRetail - iTotalPriceCustomer), 2)
                        FromBaseToForeign(False, False)
                        VATFromNetto(False)

                    Case ValueType.TotalPriceCustomerIncVAT
                        iTotalPriceCustomerIncVAT = Math.Round(Value, RoundDigits)
                        iUnitPriceCustomerIncVAT = Math.Round(iTotalPriceCustomerIncVAT / QuantityPositive, RoundDigits)
                        iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                        iTotalDiscountValueIncVAT = iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT
                        iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVAT * (iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT), 2)
                        FromBaseToForeign(False, True)
                        VATFromBrutto(False)

                    ' The discount value was edited. The customer price is retail minus the
                    ' discount, and the percent is read back from the resulting prices.
                    Case ValueType.UnitDiscountValue
                        iUnitDiscountValue = Math.Round(Value, RoundDigits)
                        ' Unlike the price branches, this product is rounded.
                        iTotalDiscountValue = Math.Round(iUnitDiscountValue * QuantityPositive, RoundDigits)
                        iTotalPriceCustomer = iTotalPriceRetail - iTotalDiscountValue
                        iUnitPriceCustomer = iUnitPriceRetail - iUnitDiscountValue
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetail * (iUnitPriceRetail - iUnitPriceCustomer), 2)
                        FromBaseToForeign(False, False)
                        VATFromNetto(False)

                    Case ValueType.UnitDiscountValueIncVAT
                        iUnitDiscountValueIncVAT = Math.Round(Value, RoundDigits)
                        iTotalDiscountValueIncVAT = Math.Round(iUnitDiscountValueIncVAT * QuantityPositive, RoundDigits)
                        iTotalPriceCustomerIncVAT = iTotalPriceRetailIncVAT - iTotalDiscountValueIncVAT
                        iUnitPriceCustomerIncVAT = iUnitPriceRetailIncVAT - iUnitDiscountValueIncVAT
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVAT * (iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT), 2)
                        FromBaseToForeign(False, True)
                        VATFromBrutto(False)

                    ' The total discount was edited. The unit discount is the total over the
                    ' absolute quantity, and the customer total is the retail total minus the
                    ' typed value.
                    Case ValueType.TotalDiscountValue
                        iTotalDiscountValue = Math.Round(Value, RoundDigits)
                        iUnitDiscountValue = Math.Round(iTotalDiscountValue / QuantityPositive, RoundDigits)
                        iTotalPriceCustomer = iTotalPriceRetail - iTotalDiscountValue
                        iUnitPriceCustomer = iUnitPriceRetail - iUnitDiscountValue
                        iDiscountPercent = Math.Round(100 / iTotalPriceRetail * (iTotalPriceRetail - iTotalPriceCustomer), 2)
                        FromBaseToForeign(False, False)
                        VATFromNetto(False)

                    Case ValueType.TotalDiscountValueIncVAT
                        iTotalDiscountValueIncVAT = Math.Round(Value, RoundDigits)
                        iUnitDiscountValueIncVAT = Math.Round(iTotalDiscountValueIncVAT / QuantityPositive, RoundDigits)
                        iTotalPriceCustomerIncVAT = iTotalPriceRetailIncVAT - iTotalDiscountValueIncVAT
                        iUnitPriceCustomerIncVAT = iUnitPriceRetailIncVAT - iUnitDiscountValueIncVAT
                        iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVAT * (iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT), 2)
                        FromBaseToForeign(False, True)
                        VATFromBrutto(False)

                    ' The foreign branches mirror the base ones with RoundDigitsForeign. They
                    ' convert toward base with FromForeignToBase before the VAT step, so the
                    ' foreign figure that was typed is the one kept.
                    Case ValueType.UnitPriceRetailForeign
                        iUnitPriceRetailForeign = Math.Round(Value, RoundDigitsForeign)
                        iTotalPriceRetailForeign = iUnitPriceRetailForeign * QuantityPositive

                        Select Case RetailPriceBehavior
                            Case RetailPriceBehaviors.HoldCustomerPrice
                                iUnitPriceCustomerForeign = iUnitPriceCustomerForeign
                                iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                                iDiscountPercent = Math.Round(100 / iUnitPriceRetailForeign * (iUnitPriceRetailForeign - iUnitPriceCustomerForeign), 2)

                            Case RetailPriceBehaviors.HoldCustomerDiscount
                                iUnitPriceCustomerForeign = Math.Round(iUnitPriceRetailForeign - (((iUnitPriceRetailForeign / 100) * iDiscountPercent)), RoundDigitsForeign)
                                iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                                iDiscountPercent = iDiscountPercent
                        End Select

                        iTotalPriceCustomerForeign = iUnitPriceCustomerForeign * QuantityPositive
                        iTotalDiscountValueForeign = iUnitDiscountValueForeign * QuantityPositive
                        ' The foreign net side was edited. FromForeignToBase fills the base net
                        ' amounts, then VATFromNetto builds the incl. VAT amounts in both
                        ' currencies.
                        FromForeignToBase(True, False)
                        VATFromNetto(True)

                    ' The foreign incl. VAT retail price was edited, so the base incl. VAT amounts
                    ' are converted from it and VATFromBrutto then derives the net amounts of both
                    ' currencies.
                    Case ValueType.UnitPriceRetailIncVATForeign
                        iUnitPriceRetailIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                        iTotalPriceRetailIncVATForeign = iUnitPriceRetailIncVATForeign * QuantityPositive

                        Select Case RetailPriceBehavior
                            Case RetailPriceBehaviors.HoldCustomerPrice
                                iUnitPriceCustomerIncVATForeign = iUnitPriceCustomerIncVATForeign
                                iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                                iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVATForeign * (iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign), 2)

                            Case RetailPriceBehaviors.HoldCustomerDiscount
                                iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceRetailIncVATForeign - (((iUnitPriceRetailIncVATForeign / 100) * iDiscountPercent)), RoundDigitsForeign)
                                iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                                iDiscountPercent = iDiscountPercent
                        End Select

                        iTotalPriceCustomerIncVATForeign = iUnitPriceCustomerIncVATForeign * QuantityPositive
                        iTotalDiscountValueIncVATForeign = iUnitDiscountValueIncVATForeign * QuantityPositive

                        FromForeignToBase(True, True)
                        VATFromBrutto(True)

                    Case ValueType.TotalPriceRetailForeign
                        iTotalPriceRetailForeign = Math.Round(Value, RoundDigitsForeign)
                        iUnitPriceRetailForeign = Math.Round(iTotalPriceRetailForeign / QuantityPositive, RoundDigitsForeign)

                        Select Case RetailPriceBehavior
                            Case RetailPriceBehaviors.HoldCustomerPrice
                                iUnitPriceCustomerForeign = iUnitPriceCustomerForeign
                                iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                                iDiscountPercent = Math.Round(100 / iUnitPriceRetailForeign * (iUnitPriceRetailForeign - iUnitPriceCustomerForeign), 2)

                            Case RetailPriceBehaviors.HoldCustomerDiscount
                                iUnitPriceCustomerForeign = Math.Round(iUnitPriceRetailForeign - (((iUnitPriceRetailForeign / 100) * iDiscountPercent)), RoundDigitsForeign)
                                iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                                iDiscountPercent = iDiscountPercent
                        End Select

                        iTotalPriceCustomerForeign = iUnitPriceCustomerForeign * QuantityPositive
                        iTotalDiscountValueForeign = iUnitDiscountValueForeign * QuantityPositive
                        FromForeignToBase(True, False)
                        VATFromNetto(True)

                    Case ValueType.TotalPriceRetailIncVATForeign
                        iTotalPriceRetailIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                        iUnitPriceRetailIncVATForeign = Math.Round(iTotalPriceRetailIncVATForeign / QuantityPositive, RoundDigitsForeign)

                        Select Case RetailPriceBehavior
                            Case RetailPriceBehaviors.HoldCustomerPrice
                                iUnitPriceCustomerIncVATForeign = iUnitPriceCustomerIncVATForeign
                                iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                                ' As in the base branch, this percent uses the foreign incl. VAT
                                ' customer total from before this edit.
                                iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVATForeign * (iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign), 2)

                            Case RetailPriceBehaviors.HoldCustomerDiscount
                                iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceRetailIncVATForeign - (((iUnitPriceRetailIncVATForeign / 100) * iDiscountPercent)), RoundDigitsForeign)
                                iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                                iDiscountPercent = iDiscountPercent

                        End Select

                        iTotalPriceCustomerIncVATForeign = iUnitPriceCustomerIncVATForeign * QuantityPositive
                        iTotalDiscountValueIncVATForeign = iUnitDiscountValueIncVATForeign * QuantityPositive
                        FromForeignToBase(True, True)
                        VATFromBrutto(True)

                    ' The foreign customer price was edited. The foreign retail stays, and only
                    ' customer and discount amounts are converted to base.
                    Case ValueType.UnitPriceCustomerForeign
                        iUnitPriceCustomerForeign = Math.Round(Value, RoundDigitsForeign)
                        iTotalPriceCustomerForeign = iUnitPriceCustomerForeign * QuantityPositive
                        iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                        iTotalDiscountValueForeign = iTotalPriceRetailForeign - iTotalPriceCustomerForeign
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetailForeign * (iUnitPriceRetailForeign - iUnitPriceCustomerForeign), 2)
                        FromForeignToBase(False, False)
                        VATFromNetto(False)

                    Case ValueType.UnitPriceCustomerIncVATForeign
                        iUnitPriceCustomerIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                        iTotalPriceCustomerIncVATForeign = iUnitPriceCustomerIncVATForeign * QuantityPositive
                        iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                        iTotalDiscountValueIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVATForeign * (iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign), 2)
                        FromForeignToBase(False, True)
                        VATFromBrutto(False)

                    Case ValueType.TotalPriceCustomerForeign
                        iTotalPriceCustomerForeign = Math.Round(Value, RoundDigitsForeign)
                        iUnitPriceCustomerForeign = Math.Round(iTotalPriceCustomerForeign / QuantityPositive, RoundDigitsForeign)
                        iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                        iTotalDiscountValueForeign = iTotalPriceRetailForeign - iTotalPriceCustomerForeign
                        iDiscountPercent = Math.Round(100 / iTotalPriceRetailForeign * (iTotalPriceRetailForeign - iTotalPriceCustomerForeign), 2)
                        FromForeignToBase(False, False)
                        VATFromNetto(False)

                    Case ValueType.TotalPriceCustomerIncVATForeign
                        iTotalPriceCustomerIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                        iUnitPriceCustomerIncVATForeign = Math.Round(iTotalPriceCustomerIncVATForeign / QuantityPositive, RoundDigitsForeign)
                        iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                        iTotalDiscountValueIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign
                        iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVATForeign * (iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign), 2)
                        FromForeignToBase(False, True)
                        VATFromBrutto(False)

                    ' The foreign unit discount was edited. The customer price is retail minus
                    ' discount, and the base side follows by conversion.
                    Case ValueType.UnitDiscountValueForeign
                        iUnitDiscountValueForeign = Math.Round(Value, RoundDigitsForeign)
                        iTotalDiscountValueForeign = Math.Round(iUnitDiscountValueForeign * QuantityPositive, RoundDigitsForeign)
                        iTotalPriceCustomerForeign = iTotalPriceRetailForeign - iTotalDiscountValueForeign
                        iUnitPriceCustomerForeign = iUnitPriceRetailForeign - iUnitDiscountValueForeign
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetailForeign * (iUnitPriceRetailForeign - iUnitPriceCustomerForeign), 2)
                        FromForeignToBase(False, False)
                        VATFromNetto(False)

                    Case ValueType.UnitDiscountValueIncVATForeign
                        iUnitDiscountValueIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                        iTotalDiscountValueIncVATForeign = Math.Round(iUnitDiscountValueIncVATForeign * QuantityPositive, RoundDigitsForeign)
                        iTotalPriceCustomerIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalDiscountValueIncVATForeign
                        iUnitPriceCustomerIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitDiscountValueIncVATForeign
                        iDiscountPercent = Math.Round(100 / iUnitPriceRetailIncVATForeign * (iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign), 2)
                        FromForeignToBase(False, True)
                        VATFromBrutto(False)

                    ' The foreign total discount was edited. The unit discount is the total over
                    ' the absolute quantity.
                    Case ValueType.TotalDiscountValueForeign
                        iTotalDiscountValueForeign = Math.Round(Value, RoundDigitsForeign)
                        iUnitDiscountValueForeign = Math.Round(iTotalDiscountValueForeign / QuantityPositive, RoundDigitsForeign)
                        iTotalPriceCustomerForeign = iTotalPriceRetailForeign - iTotalDiscountValueForeign
                        iUnitPriceCustomerForeign = iUnitPriceRetailForeign - iUnitDiscountValueForeign
                        iDiscountPercent = Math.Round(100 / iTotalPriceRetailForeign * (iTotalPriceRetailForeign - iTotalPriceCustomerForeign), 2)
                        FromForeignToBase(False, False)
                        VATFromNetto(False)

                    Case ValueType.TotalDiscountValueIncVATForeign
                        iTotalDiscountValueIncVATForeign = Math.Round(Value, RoundDigitsForeign)
                        iUnitDiscountValueIncVATForeign = Math.Round(iTotalDiscountValueIncVATForeign / QuantityPositive, RoundDigitsForeign)
                        iTotalPriceCustomerIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalDiscountValueIncVATForeign
                        iUnitPriceCustomerIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitDiscountValueIncVATForeign
                        iDiscountPercent = Math.Round(100 / iTotalPriceRetailIncVATForeign * (iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign), 2)
                        FromForeignToBase(False, True)
                        VATFromBrutto(False)

                    ' The percent was edited. LastChangedValueColumn picks the column last typed
                    ' in; that column's customer prices and discount values are recomputed from
                    ' its retail prices, retail stays, and the result is pushed to the other
                    ' currency and VAT side. Example in the base column: retail 100 at 20 % gives
                    ' customer 80.00.
                    Case ValueType.DiscountPercent
                        Select Case LastChangedValueColumn
                            Case ValueColumns._other, ValueColumns.BaseCurrency
                                iUnitPriceCustomer = Math.Round(iUnitPriceRetail - (((iUnitPriceRetail / 100) * iDiscountPercent)), RoundDigits)
                                iTotalPriceCustomer = Math.Round(iUnitPriceCustomer * QuantityPositive, RoundDigits)
                                iUnitDiscountValue = iUnitPriceRetail - iUnitPriceCustomer
                                iTotalDiscountValue = iTotalPriceRetail - iTotalPriceCustomer
                                FromBaseToForeign(False, False)
                                VATFromNetto(False)

                            ' Incl. VAT column: the percent applies to the incl. VAT retail price,
                            ' and the net amounts follow through VATFromBrutto.
                            Case ValueColumns.BaseCurrencyIncVAT
                                iUnitPriceCustomerIncVAT = Math.Round(iUnitPriceRetailIncVAT - (((iUnitPriceRetailIncVAT / 100) * iDiscountPercent)), RoundDigits)
                                iTotalPriceCustomerIncVAT = Math.Round(iUnitPriceCustomerIncVAT * QuantityPositive, RoundDigits)
                                iUnitDiscountValueIncVAT = iUnitPriceRetailIncVAT - iUnitPriceCustomerIncVAT
                                iTotalDiscountValueIncVAT = iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT
                                FromBaseToForeign(False, True)
                                VATFromBrutto(False)

                            ' Foreign column: the foreign prices drive, and the base prices are
                            ' converted from them.
                            Case ValueColumns.ForeignCurrency
                                iUnitPriceCustomerForeign = Math.Round(iUnitPriceRetailForeign - (((iUnitPriceRetailForeign / 100) * iDiscountPercent)), RoundDigitsForeign)
                                iTotalPriceCustomerForeign = Math.Round(iUnitPriceCustomerForeign * QuantityPositive, RoundDigitsForeign)
                                iUnitDiscountValueForeign = iUnitPriceRetailForeign - iUnitPriceCustomerForeign
                                iTotalDiscountValueForeign = iTotalPriceRetailForeign - iTotalPriceCustomerForeign
                                FromForeignToBase(False, False)
                                VATFromNetto(False)

                            Case ValueColumns.ForeignCurrencyIncVAT
                                iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceRetailIncVATForeign - (((iUnitPriceRetailIncVATForeign / 100) * iDiscountPercent)), RoundDigitsForeign)
                                iTotalPriceCustomerIncVATForeign = Math.Round(iUnitPriceCustomerIncVATForeign * QuantityPositive, RoundDigitsForeign)
                                iUnitDiscountValueIncVATForeign = iUnitPriceRetailIncVATForeign - iUnitPriceCustomerIncVATForeign
                                iTotalDiscountValueIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign
                                FromForeignToBase(False, True)
                                VATFromBrutto(False)
                        End Select

                    ' The quantity changed. Unit prices stay, and only the totals of the driving
                    ' column are rebuilt, with IncludeRetailPrice True because the retail totals
                    ' change too. Example: unit retail 100, customer 85 and quantity 4 give totals
                    ' of 400 and 340 and a discount of 60.
                    Case ValueType.Quantity
                        Select Case LastChangedValueColumn
                            Case ValueColumns._other, ValueColumns.BaseCurrency
                                iTotalPriceRetail = Math.Round(iUnitPriceRetail * QuantityPositive, RoundDigits)
                                iTotalPriceCustomer = Math.Round(iUnitPriceCustomer * QuantityPositive, RoundDigits)
                                ' Unit discount values are not touched, and the total discount is
                                ' the difference of the two totals.
                                iTotalDiscountValue = iTotalPriceRetail - iTotalPriceCustomer
                                FromBaseToForeign(True, False)
                                VATFromNetto(True)

                            Case ValueColumns.BaseCurrencyIncVAT
                                iTotalPriceRetailIncVAT = Math.Round(iUnitPriceRetailIncVAT * QuantityPositive, RoundDigits)
                                iTotalPriceCustomerIncVAT = Math.Round(iUnitPriceCustomerIncVAT * QuantityPositive, RoundDigits)
                                iTotalDiscountValueIncVAT = iTotalPriceRetailIncVAT - iTotalPriceCustomerIncVAT
                                FromBaseToForeign(True, True)
                                VATFromBrutto(True)

                            Case ValueColumns.ForeignCurrency
                                iTotalPriceRetailForeign = Math.Round(iUnitPriceRetailForeign * QuantityPositive, RoundDigitsForeign)
                                iTotalPriceCustomerForeign = Math.Round(iUnitPriceCustomerForeign * QuantityPositive, RoundDigitsForeign)
                                iTotalDiscountValueForeign = iTotalPriceRetailForeign - iTotalPriceCustomerForeign
                                FromForeignToBase(True, False)
                                VATFromNetto(True)

                            Case ValueColumns.ForeignCurrencyIncVAT
                                iTotalPriceRetailIncVATForeign = Math.Round(iUnitPriceRetailIncVATForeign * QuantityPositive, RoundDigitsForeign)
                                iTotalPriceCustomerIncVATForeign = Math.Round(iUnitPriceCustomerIncVATForeign * QuantityPositive, RoundDigitsForeign)
                                iTotalDiscountValueIncVATForeign = iTotalPriceRetailIncVATForeign - iTotalPriceCustomerIncVATForeign
                                FromForeignToBase(True, True)
                                VATFromBrutto(True)
                        End Select

                    ' The rate changed. Only net amounts are converted, and VATFromNetto then
                    ' rebuilds the incl. VAT amounts of both currencies.
                    Case ValueType.ExRate
                        Select Case iExRateBehavior
                            ' Base kept, foreign recomputed: base 100 at a rate of 25 gives 4.000.
                            Case ExRateBehaviors.HoldBaseCurrency
                                FromBaseToForeign(True, False)
                                VATFromNetto(True)

                            ' Foreign kept, base recomputed: foreign 4.000 at a rate of 26 gives
                            ' 104.00.
                            Case ExRateBehaviors.HoldForeignCurrency
                                FromForeignToBase(True, False)
                                VATFromNetto(True)
                        End Select

                    ' iVATRate already holds the new rate. With net prices kept, 100 at 15 %
                    ' becomes 115 incl. VAT; with incl. VAT prices kept, 121 at 10 % becomes a net
                    ' 110.
                    Case ValueType.VatRate
                        Select Case iVatRateBehavior
                            Case VatRateBehaviors.HoldPricesExclVAT
                                VATFromNetto(True)

                            Case VatRateBehaviors.HoldPricesIncVAT
                                VATFromBrutto(True)
                        End Select
                End Select

                ' Runs after every branch, including a Type that matches none, so the VAT amounts
                ' reflect the final net and incl. VAT values.
                CalculateVAT()
            End With
        End Sub

        ''' <summary>
        ''' Copies one VAT side of the base amounts into the foreign fields, rounded to
        ''' RoundDigitsForeign. IncVAT picks the side, and IncludeRetailPrice adds the retail unit
        ''' and total; customer prices and discount values are converted on every call.
        ''' </summary>
        Private Sub FromBaseToForeign(ByVal IncludeRetailPrice As Boolean, ByVal IncVAT As Boolean)
            If IncVAT Then
                ' ExRateDivide False divides by the rate: with a rate of 25, 102.85 incl. VAT
                ' becomes 4.114.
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
                    ' ExRateDivide True multiplies instead: base 100 at a rate of 0.04 gives
                    ' 4.000.
                    If IncludeRetailPrice Then
                        iTotalPriceRetailIncVATForeign = Math.Round(iTotalPriceRetailIncVAT * ExRate, RoundDigitsForeign)
                        iUnitPriceRetailIncVATForeign = Math.Round(iUnitPriceRetailIncVAT * ExRate, RoundDigitsForeign)
                    End If

                    iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceCustomerIncVAT * ExRate, RoundDigitsForeign)
                    iUnitDiscountValueIncVATForeign = Math.Round(iUnitDiscountValueIncVAT * ExRate, RoundDigitsForeign)

                    iTotalPriceCustomerIncVATForeign = Math.Round(iTotalPriceCustomerIncVAT * ExRate, RoundDigitsForeign)
                    iTotalDiscountValueIncVATForeign = Math.Round(iTotalDiscountValueIncVAT * ExRate, RoundDigitsForeign)
                End If
            Else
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
            End If
        End Sub

        ''' <summary>
        ''' The reverse conversion, using the opposite operation and rounding to RoundDigits, with
        ''' the same IncVAT and IncludeRetailPrice selection. With ExRateDivide False, foreign 4.114
        ''' at a rate of 25 becomes 102.85.
        ''' </summary>
        Private Sub FromForeignToBase(ByVal IncludeRetailPrice As Boolean, ByVal IncVAT As Boolean)
            If IncVAT Then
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
            Else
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
            End If
        End Sub

        ''' <summary>
        ''' Derives the incl. VAT amounts in both currencies from the net ones, each rounded to its
        ''' currency's digits; retail amounts are included only when IncludeRetailPrice is True.
        ''' Example at 21 %: net 85 gives 102.85, and foreign 3.400 gives 4.114. The method is
        ''' Protected, so derived classes can call it after writing net fields.
        ''' </summary>
        Protected Sub VATFromNetto(ByVal IncludeRetailPrice As Boolean)
            ' A VATRate of 0 gives a multiplier of 1, so the incl. VAT amounts equal the net ones
            ' after rounding.
            Dim VatMultiplyer As Double = 1 + iVATRate / 100

            If IncludeRetailPrice Then
                iTotalPriceRetailIncVAT = Math.Round(iTotalPriceRetail * VatMultiplyer, RoundDigits)
                iUnitPriceRetailIncVAT = Math.Round(iUnitPriceRetail * VatMultiplyer, RoundDigits)
            End If

            iUnitDiscountValueIncVAT = Math.Round(iUnitDiscountValue * VatMultiplyer, RoundDigits)
            iTotalDiscountValueIncVAT = Math.Round(iTotalDiscountValue * VatMultiplyer, RoundDigits)
            iUnitPriceCustomerIncVAT = Math.Round(iUnitPriceCustomer * VatMultiplyer, RoundDigits)
            iTotalPriceCustomerIncVAT = Math.Round(iTotalPriceCustomer * VatMultiplyer, RoundDigits)

            If IncludeRetailPrice Then
                iTotalPriceRetailIncVATForeign = Math.Round(iTotalPriceRetailForeign * VatMultiplyer, RoundDigitsForeign)
                iUnitPriceRetailIncVATForeign = Math.Round(iUnitPriceRetailForeign * VatMultiplyer, RoundDigitsForeign)
            End If

            iUnitDiscountValueIncVATForeign = Math.Round(iUnitDiscountValueForeign * VatMultiplyer, RoundDigitsForeign)
            iTotalDiscountValueIncVATForeign = Math.Round(iTotalDiscountValueForeign * VatMultiplyer, RoundDigitsForeign)
            iUnitPriceCustomerIncVATForeign = Math.Round(iUnitPriceCustomerForeign * VatMultiplyer, RoundDigitsForeign)
            iTotalPriceCustomerIncVATForeign = Math.Round(iTotalPriceCustomerForeign * VatMultiplyer, RoundDigitsForeign)
        End Sub

        ''' <summary>
        ''' Inverse of VATFromNetto: divides the incl. VAT amounts by the same multiplier in both
        ''' currencies, e.g. 102.85 at 21 % gives 85.00. Retail amounts are included only when
        ''' IncludeRetailPrice is True.
        ''' </summary>
        Private Sub VATFromBrutto(ByVal IncludeRetailPrice As Boolean)
            Dim VatMultiplyer As Double = 1 + iVATRate / 100

            If IncludeRetailPrice Then
                iTotalPriceRetail = Math.Round(iTotalPriceRetailIncVAT / VatMultiplyer, RoundDigits)
                iUnitPriceRetail = Math.Round(iUnitPriceRetailIncVAT / VatMultiplyer, RoundDigits)
            End If

            iUnitDiscountValue = Math.Round(iUnitDiscountValueIncVAT / VatMultiplyer, RoundDigits)
            iTotalDiscountValue = Math.Round(iTotalDiscountValueIncVAT / VatMultiplyer, RoundDigits)
            iUnitPriceCustomer = Math.Round(iUnitPriceCustomerIncVAT / VatMultiplyer, RoundDigits)
            iTotalPriceCustomer = Math.Round(iTotalPriceCustomerIncVAT / VatMultiplyer, RoundDigits)

            If IncludeRetailPrice Then
                iTotalPriceRetailForeign = Math.Round(iTotalPriceRetailIncVATForeign / VatMultiplyer, RoundDigitsForeign)
                iUnitPriceRetailForeign = Math.Round(iUnitPriceRetailIncVATForeign / VatMultiplyer, RoundDigitsForeign)
            End If

            iUnitDiscountValueForeign = Math.Round(iUnitDiscountValueIncVATForeign / VatMultiplyer, RoundDigitsForeign)
            iTotalDiscountValueForeign = Math.Round(iTotalDiscountValueIncVATForeign / VatMultiplyer, RoundDigitsForeign)
            iUnitPriceCustomerForeign = Math.Round(iUnitPriceCustomerIncVATForeign / VatMultiplyer, RoundDigitsForeign)
            iTotalPriceCustomerForeign = Math.Round(iTotalPriceCustomerIncVATForeign / VatMultiplyer, RoundDigitsForeign)
        End Sub

        ''' <summary>
        ''' Works on whatever the net and incl. VAT fields hold, so it must run after them, and its
        ''' results are not rounded again. Example: 102.85 incl. VAT and 85 net give a customer VAT
        ''' of 17.85, within Double precision.
        ''' </summary>
        Protected Sub CalculateVAT() 'Vypoèítá DPH v domácí i druhé mìnì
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
#End Region

#Region "Country Specific Calculation Methods"
        ''' <summary>
        ''' Country hook that receives Overriden by reference; Calculate runs CalculateGENERAL
        ''' afterwards unless the hook sets it True. This body changes nothing, so the Czech model
        ''' gets the general calculation.
        ''' </summary>
        Private Sub CalculateCZECH(ByVal Value As Double, ByVal Type As ValueType, ByRef Overriden As Boolean)

        End Sub

        ''' <summary>
        ''' Same hook contract; this body changes nothing, so Slovakia also gets the general
        ''' calculation.
        ''' </summary>
        Private Sub CalculateSLOVAKIA(ByVal Value As Double, ByVal Type As ValueType, ByRef Overriden As Boolean)

        End Sub

        ''' <summary>
        ''' Same hook contract; this body changes nothing, so Poland also gets the general
        ''' calculation.
        ''' </summary>
        Private Sub CalculatePOLAND(ByVal Value As Double, ByVal Type As ValueType, ByRef Overriden As Boolean)

        End Sub
#End Region

#Region "Calculation Property Values"
        Public Property UnitPriceRetail() As Double
            Get
                Return iUnitPriceRetail
            End Get
            Set(ByVal nV As Double)
                ' Ignored while listeners are notified, so writes from ValuesChanged handlers do
                ' not loop back into Calculate.
                If SuspendReceiveData Then Exit Property
                ' Stored raw before Calculate. If SuspendCalculation is True, the raw value stays
                ' unrounded and nothing else changes.
                iUnitPriceRetail = nV
                Calculate(nV, ValueType.UnitPriceRetail)
            End Set
        End Property

        Public Property UnitPriceRetailIncVAT() As Double
            Get
                Return iUnitPriceRetailIncVAT
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Makes the base incl. VAT group the driving column, so later DiscountPercent and
                ' Quantity changes recompute from the incl. VAT prices.
                iUnitPriceRetailIncVAT = nV
                Calculate(nV, ValueType.UnitPriceRetailIncVAT)
            End Set
        End Property

        Public Property UnitPriceCustomer() As Double
            Get
                Return iUnitPriceCustomer
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Under HoldCustomerPrice, this value survives later retail edits.
                iUnitPriceCustomer = nV
                Calculate(nV, ValueType.UnitPriceCustomer)
            End Set
        End Property

        Public Property UnitPriceCustomerIncVAT() As Double
            Get
                Return iUnitPriceCustomerIncVAT
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iUnitPriceCustomerIncVAT = nV
                Calculate(nV, ValueType.UnitPriceCustomerIncVAT)
            End Set
        End Property

        Public Property UnitDiscountValue() As Double
            Get
                Return iUnitDiscountValue
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Example: retail 100 and a unit discount of 15 give customer 85 and a percent of
                ' 15.
                iUnitDiscountValue = nV
                Calculate(nV, ValueType.UnitDiscountValue)
            End Set
        End Property

        Public Property UnitDiscountValueIncVAT() As Double
            Get
                Return iUnitDiscountValueIncVAT
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iUnitDiscountValueIncVAT = nV
                Calculate(nV, ValueType.UnitDiscountValueIncVAT)
            End Set
        End Property

        Public Property TotalPriceRetail() As Double
            Get
                Return iTotalPriceRetail
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Calculate divides this by the absolute quantity, so a non-zero Quantity is
                ' needed first.
                iTotalPriceRetail = nV
                Calculate(nV, ValueType.TotalPriceRetail)
            End Set
        End Property

        Public Property TotalPriceRetailIncVAT() As Double
            Get
                Return iTotalPriceRetailIncVAT
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Also divided by the absolute quantity, and it makes the base incl. VAT group the
                ' driving column.
                iTotalPriceRetailIncVAT = nV
                Calculate(nV, ValueType.TotalPriceRetailIncVAT)
            End Set
        End Property

        Public Property TotalPriceCustomer() As Double
            Get
                Return iTotalPriceCustomer
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Needs a non-zero Quantity, since the unit customer price is derived by division.
                iTotalPriceCustomer = nV
                Calculate(nV, ValueType.TotalPriceCustomer)
            End Set
        End Property

        Public Property TotalPriceCustomerIncVAT() As Double
            Get
                Return iTotalPriceCustomerIncVAT
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iTotalPriceCustomerIncVAT = nV
                Calculate(nV, ValueType.TotalPriceCustomerIncVAT)
            End Set
        End Property

        Public Property TotalDiscountValue() As Double
            Get
                Return iTotalDiscountValue
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Needs a non-zero Quantity, since the unit discount is derived by division.
                iTotalDiscountValue = nV
                Calculate(nV, ValueType.TotalDiscountValue)
            End Set
        End Property

        Public Property TotalDiscountValueIncVAT() As Double
            Get
                Return iTotalDiscountValueIncVAT
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iTotalDiscountValueIncVAT = nV
                Calculate(nV, ValueType.TotalDiscountValueIncVAT)
            End Set
        End Property

        Public Property DiscountPercent() As Double
            Get
                Return iDiscountPercent
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Applied to the column recorded by the last price edit; before any price edit
                ' (_other), the base net column is used.
                iDiscountPercent = nV
                Calculate(nV, ValueType.DiscountPercent)
            End Set
        End Property

        Public Property Quantity() As Double
            Get
                Return iQuantity
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' The sign is recorded before Calculate, so QuantityNegative is current when
                ' listeners run.
                If nV < 0 Then
                    iQuantityNegative = True
                Else
                    iQuantityNegative = False
                End If
                ' Stored with its sign, but CalculateGENERAL uses only Math.Abs of it.
                iQuantity = nV
                Calculate(nV, ValueType.Quantity)
            End Set
        End Property

        ''' <summary>
        ''' True when the last Quantity written through the setter was negative; ResetPrices does
        ''' not clear it.
        ''' </summary>
        Public ReadOnly Property QuantityNegative() As Boolean
            Get
                Return iQuantityNegative
            End Get
        End Property

        Public Property UnitPriceRetailForeign() As Double
            Get
                Return iUnitPriceRetailForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Foreign edits drive the base values through FromForeignToBase, so the rounded
                ' foreign figure is kept and the base figure follows.
                iUnitPriceRetailForeign = nV
                Calculate(nV, ValueType.UnitPriceRetailForeign)
            End Set
        End Property

        Public Property UnitPriceRetailIncVATForeign() As Double
            Get
                Return iUnitPriceRetailIncVATForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Makes the foreign incl. VAT group the driving column for later DiscountPercent
                ' and Quantity changes.
                iUnitPriceRetailIncVATForeign = nV
                Calculate(nV, ValueType.UnitPriceRetailIncVATForeign)
            End Set
        End Property

        Public Property UnitPriceCustomerForeign() As Double
            Get
                Return iUnitPriceCustomerForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iUnitPriceCustomerForeign = nV
                Calculate(nV, ValueType.UnitPriceCustomerForeign)
            End Set
        End Property

        Public Property UnitPriceCustomerIncVATForeign() As Double
            Get
                Return iUnitPriceCustomerIncVATForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iUnitPriceCustomerIncVATForeign = nV
                Calculate(nV, ValueType.UnitPriceCustomerIncVATForeign)
            End Set
        End Property

        Public Property UnitDiscountValueForeign() As Double
            Get
                Return iUnitDiscountValueForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iUnitDiscountValueForeign = nV
                Calculate(nV, ValueType.UnitDiscountValueForeign)
            End Set
        End Property

        Public Property UnitDiscountValueIncVATForeign() As Double
            Get
                Return iUnitDiscountValueIncVATForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iUnitDiscountValueIncVATForeign = nV
                Calculate(nV, ValueType.UnitDiscountValueIncVATForeign)
            End Set
        End Property

        Public Property TotalPriceRetailForeign() As Double
            Get
                Return iTotalPriceRetailForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                ' Calculate divides this by the absolute quantity, so a non-zero Quantity is
                ' needed first.
                iTotalPriceRetailForeign = nV
                Calculate(nV, ValueType.TotalPriceRetailForeign)
            End Set
        End Property

        Public Property TotalPriceRetailIncVATForeign() As Double
            Get
                Return iTotalPriceRetailIncVATForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iTotalPriceRetailIncVATForeign = nV
                Calculate(nV, ValueType.TotalPriceRetailIncVATForeign)
            End Set
        End Property

        Public Property TotalPriceCustomerForeign() As Double
            Get
                Return iTotalPriceCustomerForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iTotalPriceCustomerForeign = nV
                Calculate(nV, ValueType.TotalPriceCustomerForeign)
            End Set
        End Property

        Public Property TotalPriceCustomerIncVATForeign() As Double
            Get
                Return iTotalPriceCustomerIncVATForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iTotalPriceCustomerIncVATForeign = nV
                Calculate(nV, ValueType.TotalPriceCustomerIncVATForeign)
            End Set
        End Property

        Public Property TotalDiscountValueForeign() As Double
            Get
                Return iTotalDiscountValueForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iTotalDiscountValueForeign = nV
                Calculate(nV, ValueType.TotalDiscountValueForeign)
            End Set
        End Property

        Public Property TotalDiscountValueIncVATForeign() As Double
            Get
                Return iTotalDiscountValueIncVATForeign
            End Get
            Set(ByVal nV As Double)
                If SuspendReceiveData Then Exit Property
                iTotalDiscountValueIncVATForeign = nV
                Calculate(nV, ValueType.TotalDiscountValueIncVATForeign)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other VAT getters, this one is typed Double.
        ''' </summary>
        Public ReadOnly Property VATUnitPriceRetail() As Double
            Get
                Return iVATUnitPriceRetail
            End Get
        End Property

        ''' <summary>
        ''' Returns the Double boxed as Object, so callers need a conversion before doing
        ''' arithmetic; the VAT getters below do the same.
        ''' </summary>
        Public ReadOnly Property VATUnitPriceCustomer() As Object
            Get
                Return iVATUnitPriceCustomer
            End Get
        End Property

        Public ReadOnly Property VATUnitDiscountValue() As Object
            Get
                Return iVATUnitDiscountValue
            End Get
        End Property

        Public ReadOnly Property VATTotalPriceRetail() As Object
            Get
                Return iVATTotalPriceRetail
            End Get
        End Property

        Public ReadOnly Property VATTotalPriceCustomer() As Object
            Get
                Return iVATTotalPriceCustomer
            End Get
        End Property

        Public ReadOnly Property VATTotalDiscountValue() As Object
            Get
                Return iVATTotalDiscountValue
            End Get
        End Property

        Public ReadOnly Property VATUnitPriceRetailForeign() As Object
            Get
                Return iVATUnitPriceRetailForeign
            End Get
        End Property

        Public ReadOnly Property VATUnitPriceCustomerForeign() As Object
            Get
                Return iVATUnitPriceCustomerForeign
            End Get
        End Property

        Public ReadOnly Property VATUnitDiscountValueForeign() As Object
            Get
                Return iVATUnitDiscountValueForeign
            End Get
        End Property

        Public ReadOnly Property VATTotalPriceRetailForeign() As Object
            Get
                Return iVATTotalPriceRetailForeign
            End Get
        End Property

        Public ReadOnly Property VATTotalPriceCustomerForeign() As Object
            Get
                Return iVATTotalPriceCustomerForeign
            End Get
        End Property

        Public ReadOnly Property VATTotalDiscountValueForeign() As Object
            Get
                Return iVATTotalDiscountValueForeign
            End Get
        End Property

        Public Property UnitPurchasePrice() As Double
            Get
                Return iUnitPurchasePrice
            End Get
            Set(ByVal nV As Double)
                ' Unlike the calculated setters, this one does not call Calculate and raises no
                ' event; it only stores the value.
                If SuspendReceiveData Then Exit Property
                iUnitPurchasePrice = nV
            End Set
        End Property
#End Region

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' The base releases nothing itself; an override can free its own resources and then
            ' call this method.
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            ' Marked after the first call, so later calls skip the disposal body.
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub
#End Region
    End Class
End Namespace
