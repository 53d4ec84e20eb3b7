' Points the ERP currency type at the system currency chosen in configuration, on top of the
' NSCore currency info. The parameterless Info and InfoWithDynamicLoad read two different
' configuration settings. Both resolve the result through the Info overload that takes a currency,
' which forwards to the NSCore lookup.
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.SQLClient
Imports System.Runtime.CompilerServices
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Config.Global
Imports Ixleza.ERP.Config

Namespace Culture
    Public Class Currency
        Inherits NSCore.Culture.Currency

        ''' <summary>
        ''' Poskytuje informace o systémové měně.
        ''' </summary>
        Public Shared Overloads ReadOnly Property Info() As NSCore.Culture.CurrencyInfo
            Get
                Return Currency.Info(Configuration(Of Config.Global.Currencies.Currency).O.SystemCurrrency)
            End Get
        End Property

        ''' <summary>
        ''' Hides the base Info of the same signature but only forwards to it, so both routes give
        ''' the same currency info.
        ''' </summary>
        Public Shared Overloads ReadOnly Property Info(ByVal SelectedCurrency As NSCore.Culture.Currencies) As NSCore.Culture.CurrencyInfo
            Get
                Return NSCore.Culture.Currency.Info(SelectedCurrency)
            End Get
        End Property

        ''' <summary>
        ''' Poskytuje informace o systémové měně pro účely dynamického obchodování.
        ''' </summary>
        Public Shared ReadOnly Property InfoWithDynamicLoad() As NSCore.Culture.CurrencyInfo
            Get
                Return Currency.Info(Configuration(Of Config.Global.Currencies.Currency).O.SystemCurrrencyDynamicLoad)
            End Get
        End Property
    End Class
End Namespace
