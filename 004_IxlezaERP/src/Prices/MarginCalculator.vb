' Computes margin percentages between a purchase and a sell price in two forms: MarginCalculator
' returns a number from stored Double prices, while MarginCalculatorSQL returns a T-SQL expression
' string built from column names or expressions. Both inherit from MarginCalculatorBase, which
' exposes a read-only Mode whose backing field starts at TradingMargin, plus a Location.
' ProfitMargin divides profit by the sell price, and TradingMargin divides it by the purchase
' price. Only the SQL variant uses Location, letting user contact center settings replace Mode
' before the expression is built.
Imports Ixleza.ERP.Config

Namespace Prices
    Partial Public Class Margin
        <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
        Public MustInherit Class MarginCalculatorBase
            Inherits Config.ConfigurationBase

            'Public Properties
            <Config.CustomConverter(Config.CustomConverters.EnumDescConverter)>
            Public ReadOnly Property Mode As MarginCalculatorModes
                Get
                    Return _Mode
                End Get
            End Property
            Private _Mode As MarginCalculatorModes = MarginCalculatorModes.TradingMargin

            Public Property Location As MarginLocation = MarginLocation._NA

            ''' <summary>
            ''' Returns Name of MarginAlatoion
            ''' </summary>
            ''' <returns></returns>
            Public ReadOnly Property Name As String
                Get
                    ' Uses the instance Mode; the overload lets callers label a different mode
                    ' without changing this object.
                    Return Me.Name(Mode)
                End Get
            End Property

            ''' <summary>
            ''' Returns Name of MarginAlatoion
            ''' </summary>
            ''' <returns></returns>
            Public ReadOnly Property Name(ByVal Mode As MarginCalculatorModes) As String
                Get
                    Select Case Mode
                        Case MarginCalculatorModes.ProfitMargin
                            Return Culture.Translation.Translator.TranslateObject("Marže")
                        Case MarginCalculatorModes.TradingMargin
                            Return Culture.Translation.Translator.TranslateObject("Přirážka")
                        ' Any mode other than the two handled ones yields an untranslated empty
                        ' string.
                        Case Else
                            Return ""
                    End Select
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Calculate desired margin between two prices values.
        ''' </summary>
        ''' <remarks></remarks>
        Public Class MarginCalculator
            Inherits MarginCalculatorBase

            ''' <summary>
            ''' Purchase Price
            ''' </summary>
            Private PurchasePrice As Double = 0.0
            Private SellPrice As Double = 0.0
            ''' <summary>
            ''' Location is stored here but not read by this class's ValueInPercent, so it does not
            ''' affect the numeric result.
            ''' </summary>
            Public Sub New(ByVal PurchasePrice As Double, ByVal SellPrice As Double)
                Me.New(PurchasePrice, SellPrice, MarginLocation._NA)
            End Sub
            Public Sub New(ByVal PurchasePrice As Double, ByVal SellPrice As Double, ByVal Location As MarginLocation)
                Me.PurchasePrice = PurchasePrice
                Me.SellPrice = SellPrice
                Me.Location = Location
            End Sub
            Public ReadOnly Property ValueInPercent() As Double
                Get
                    ' Always uses the inherited Mode; this class has no Location-based override.
                    Return Me.ValueInPercent(Mode)
                End Get
            End Property
            Public ReadOnly Property ValueInPercent(ByVal Mode As MarginCalculatorModes) As Double
                Get
                    Select Case Mode
                        Case MarginCalculatorModes.ProfitMargin
                            ' Example: purchase 80, sell 100 gives (100 - 80) / 100 * 100 = 20. A
                            ' zero sell price returns 0.0, so callers never see the Infinity or
                            ' NaN that Double division would produce.
                            If Not SellPrice = 0.0 Then
                                Return ((SellPrice - PurchasePrice) / SellPrice) * 100
                            Else
                                Return 0.0
                            End If
                        Case MarginCalculatorModes.TradingMargin
                            ' Example: purchase 80, sell 100 gives (100 - 80) / 80 * 100 = 25. A
                            ' zero purchase price returns 0.0.
                            If Not PurchasePrice = 0.0 Then
                                Return ((SellPrice - PurchasePrice) / PurchasePrice) * 100
                            Else
                                Return 0.0
                            End If
                        Case Else
                            Return 0.0
                    End Select
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Calculates value of margin.
        ''' </summary>
        Public Class MarginCalculatorSQL
            Inherits MarginCalculatorBase

            ''' <summary>
            ''' Both strings are pasted verbatim into the returned SQL, so each must be a valid
            ''' expression in the query that embeds the result.
            ''' </summary>
            Private PurchasePriceField As String = ""
            Private SellPriceField As String = ""

            Public Sub New(ByVal PurchasePriceField As String, ByVal SellPriceField As String)
                Me.New(PurchasePriceField, SellPriceField, MarginLocation._NA)
            End Sub

            Public Sub New(ByVal PurchasePriceField As String, ByVal SellPriceField As String, ByVal Location As MarginLocation)
                Me.PurchasePriceField = PurchasePriceField
                Me.SellPriceField = SellPriceField
                Me.Location = Location
            End Sub


            ''' <summary>
            ''' Default property: Me(True) or Me(False) picks the mode from Location, then delegates
            ''' to the two-argument overload. ReturnNull chooses whether a zero divisor yields 0.00
            ''' or NULL.
            ''' </summary>
            Default Public ReadOnly Property ValueInPercent(ByVal ReturnNull As Boolean) As String
                Get
                    Dim Mode As MarginCalculatorModes = Me.Mode
                    Select Case Location
                        Case MarginLocation.ContactCenterBasket
                            Dim basketVal As Config.User.ContactCenter.BasketItemMarginValueType = User.ContactCenter.O.BasketItemMargin
                            If (Not basketVal = Config.User.ContactCenter.BasketItemMarginValueType._Default) Then
                                ' The setting is converted to MarginCalculatorModes by its
                                ' underlying integer, so the two enums' numbering must line up for
                                ' the override to mean the same mode.
                                Mode = basketVal
                            End If
                        Case MarginLocation.ContactCenterSupplierSelection
                            Dim supplierVal As Config.User.ContactCenter.BasketItemMarginValueType = User.ContactCenter.O.SupplierSelectionMargin
                            If (Not supplierVal = Config.User.ContactCenter.BasketItemMarginValueType._Default) Then
                                Mode = supplierVal
                            End If

                        ' These locations have empty cases, so like _NA they keep the base Mode.
                        Case MarginLocation.Documents
                        Case MarginLocation.DocumentItems
                        Case MarginLocation.Orders
                        Case MarginLocation.OrderItems
                        Case MarginLocation.Statisics
                        Case MarginLocation.Dashboard
                    End Select

                    Return Me(Mode, ReturnNull)
                End Get
            End Property
            Default Public ReadOnly Property ValueInPercent(ByVal Mode As MarginCalculatorModes, ByVal ReturnNull As Boolean) As String
                Get
                    Select Case Mode
                        Case MarginCalculatorModes.ProfitMargin
                            ' Each price is null-coalesced to zero and rounded to two decimals
                            ' before both the zero test and the division. A sell value of 0.004
                            ' therefore rounds to 0.00 and falls to the ELSE branch. Prices 80 and
                            ' 100 give 20.
                            Return " CASE WHEN round(isnull(" & SellPriceField & ",0.0000),2) != 0.00 THEN (((round(isnull(" & SellPriceField & ",0.0000),2) - round(isnull(" & PurchasePriceField & ",0.0000),2)) / round(isnull(" & SellPriceField & ",0.0000),2)) * 100) ELSE " & IIf(ReturnNull = False, "0.00", "NULL") & " END "
                        Case MarginCalculatorModes.TradingMargin
                            ' Same structure with the purchase price as divisor; purchase 80 and
                            ' sell 100 give 25, and a NULL purchase price is treated as zero, so
                            ' it takes the ELSE branch.
                            Return " CASE WHEN round(isnull(" & PurchasePriceField & ",0.0000),2) != 0.00 THEN (((round(isnull(" & SellPriceField & ",0.0000),2) - round(isnull(" & PurchasePriceField & ",0.0000),2)) / round(isnull(" & PurchasePriceField & ",0.0000),2)) * 100) ELSE " & IIf(ReturnNull = False, "0.00", "NULL") & " END "
                        Case Else
                            ' An unknown mode yields a literal NULL regardless of ReturnNull.
                            Return " NULL "
                    End Select
                End Get
            End Property

        End Class
    End Class
End Namespace
