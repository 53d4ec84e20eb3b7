' Arranges the currency settings. AllConfiguration gathers currency, exchange-rate, rounding and
' product-specific currency settings as child configurations returned by Configuration(Of
' T).Inherit(Me) on each read. Currency holds the system base currency and the rate-inversion
' flag. ExchangeRate holds the period and type used to pick a rate, the rate source, and a further
' child for alternative rate lists. Values are stored as integers or booleans under numeric
' identifiers and cast to the NSCore enums when read, with two getters correcting out-of-range
' stored values.
Imports System.ComponentModel
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Currencies
Public Class AllConfiguration
    Inherits Configuration(Of AllConfiguration)

    <Browsable(True)>
    <DisplayName("Nastavení měny")>
    <Category("")>
    <Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Currency() As Ixleza.ERP.Config.Global.Currencies.Currency
        Get
            Return Configuration(Of Ixleza.ERP.Config.Global.Currencies.Currency).Inherit(Me)
        End Get
    End Property

    <Browsable(True)>
    <DisplayName("Kurzy měn")>
    <Category("")>
    <Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property ExchangeRate() As Ixleza.ERP.Config.Global.Currencies.ExchangeRate
        Get
            Return Configuration(Of Ixleza.ERP.Config.Global.Currencies.ExchangeRate).Inherit(Me)
        End Get
    End Property

    <Browsable(True)>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    <DisplayName("Zaokrouhlování")>
    <Category("")>
    <Description("")>
    Public ReadOnly Property RoundingOptions() As Ixleza.ERP.Config.Global.Localization.Rounding
        Get
            Return Configuration(Of Ixleza.ERP.Config.Global.Localization.Rounding).Inherit(Me)
        End Get
    End Property

    <Browsable(True)>
    <DisplayName("Nastavení produktů")>
    <Category("Nastavení měny, specifické pro produkty")>
    <Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property ProductSpecific() As Ixleza.ERP.Config.Global.Products.Currencies
        Get
            Return Configuration(Of Ixleza.ERP.Config.Global.Products.Currencies).Inherit(Me)
        End Get
    End Property

End Class
End Namespace

Namespace Config.Global.Currencies
Public Class Currency
    Inherits Configuration(Of Currency)

    <Browsable(True)>
    <DisplayName("Základní měna systému")>
    <Category("")>
    <Description("POZOR: Základní menu systému již za provozou nelze měnit. Taková změna by vedla k nekonzistenci již pořízených dat v systému.")>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    Public Property SystemCurrrency As NSCore.Culture.Currencies
        Get
            ' -1 is returned when no base currency is stored, so readers must treat it as unset
            ' rather than as a currency.
            Return GetValueInteger(8, -1)
        End Get
        Set(ByVal value As NSCore.Culture.Currencies)
            SetValueInteger(8, value)
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property SystemCurrrencyDynamicLoad As NSCore.Culture.Currencies
        Get
            ' Reads the same identifier 8 as SystemCurrrency, but through LoadValueSpecific with
            ' -1 as fallback. It then takes the loaded Value and converts it through its string
            ' form to an Int32 before casting to Currencies.
            Return LoadValueSpecific(8, -1).Value.ToString.ToInt32
        End Get
    End Property

    <Browsable(True)>
    <DisplayName("Převádět kurz na koeficient")>
    <Category("")>
    <Description("Převádět kurz na koeficient (1 / Kurz)")>
    Public Property RateDivide As Boolean
        Get
            ' Uses the same identifier as ExchangeRate.RateDivide, so both properties address one
            ' setting and must be kept in step if either identifier changes.
            Return GetValueBoolean(1990100123, False)
        End Get
        Set(ByVal value As Boolean)
            SetValueBoolean(1990100123, value)
        End Set
    End Property

End Class
End Namespace

Namespace Config.Global.Currencies
Public Class ExchangeRate
    Inherits Configuration(Of ExchangeRate)

    <Browsable(True)>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    <DisplayName("Období pro stanovení kurzu")>
    <Category("")>
    <Description("")>
    Public Property ObdobiKurzu() As NSCore.Culture.Perioda
        Get
            ' Stored values of 0 or below are replaced with 1: stored 0 or -2 gives 1, while
            ' stored 3 gives 3. 1 is also the fallback when nothing is stored.
            Dim store As Integer = Me.GetValueInteger(19900119, 1)
            If store <= 0 Then Return 1
            Return store
        End Get
        Set(ByVal value As NSCore.Culture.Perioda)
            Me.SetValueInteger(19900119, value)
        End Set
    End Property


    <Browsable(True)>
    <DisplayName("Dynamický kurz měny")>
    <Category("")>
    <Description("")>
    Public Property DynamicRate() As Boolean
        Get
            Return GetValueBoolean(199001201, False)
        End Get

        Set(value As Boolean)
            SetValueBoolean(199001201, value)
        End Set
    End Property


    <CustomConverter(CustomConverters.EnumDescConverter)>
    <DisplayName("Dynamický kurz měny (typ)")>
    <Category("")>
    <Description("")>
    Public Property DynamicRateType() As NSCore.Culture.ExRates.ExchangeRatePeriodSelection
        Get
            ' Only exactly 0 is replaced with 1. Unlike ObdobiKurzu, a negative stored value such
            ' as -1 is returned unchanged. 1 is also the default when unset.
            Dim store As Integer = Me.GetValueInteger(19900122, 1)
            If store = 0 Then Return 1
            Return store
        End Get

        Set(value As NSCore.Culture.ExRates.ExchangeRatePeriodSelection)
            SetValueInteger(19900122, value)
        End Set
    End Property

    <DisplayName("Reverze kurzu")>
    <Category("")>
    <Description("Převádět kurz na koeficient (1 / Kurz)")>
    Public Property RateDivide() As Boolean
        Get
            ' Same identifier as Currency.RateDivide, so this flag and that one address one
            ' setting.
            Return GetValueBoolean(1990100123, False)
        End Get

        Set(value As Boolean)
            SetValueBoolean(1990100123, value)
        End Set
    End Property

    <Browsable(True)>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    <DisplayName("Zdroj kurzovního lístku")>
    <Category("")>
    <Description("")>
    Public Property BankovniUstav() As NSCore.Culture.ExRates.ExchangeRateSources
        Get
            ' The rate source falls back to 0 when unset and is cast to ExchangeRateSources.
            Return GetValueInteger(199001202, 0)
        End Get

        Set(value As NSCore.Culture.ExRates.ExchangeRateSources)
            SetValueInteger(199001202, value)
        End Set
    End Property

    <Browsable(True)>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    <DisplayName("Alternativní kurzovní lístky")>
    <Category("")>
    <Description("")>
    Public ReadOnly Property AlternativeExchangeRates() As Ixleza.ERP.Config.Global.Currencies.AlternativeExchangeRates
        Get
            Return Configuration(Of Ixleza.ERP.Config.Global.Currencies.AlternativeExchangeRates).Inherit(Me)
        End Get
    End Property

End Class
End Namespace

Namespace Config.Global.Currencies
''' <summary>
''' Declares no settings of its own; it is reached as a child configuration through
''' ExchangeRate.AlternativeExchangeRates.
''' </summary>
Public Class AlternativeExchangeRates
    Inherits Configuration(Of AlternativeExchangeRates)

End Class
End Namespace
