Imports System.ComponentModel
Imports Ixleza.ERP.Communication.Email
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Config.Global.Prices

Namespace Config.Global.Development
''' <summary>
''' Developer, test-mode and compatibility switches.
''' </summary>
Public Class Options
    Inherits Configuration(Of Options)

    ''' <summary>
    ''' Shows the price settings as an expandable nested node. There is no setter because the nested
    ''' object is edited through its own properties.
    ''' </summary>
    <DisplayName("Testovací nastavení")>
    <Category("")>
    <Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Currencies() As Ixleza.ERP.Config.Global.Prices.All
        Get
            ' Each read calls Inherit again with this instance, so the nested price configuration
            ' is obtained from this Options object on every access and is not held in a field.
            Return Configuration(Of Ixleza.ERP.Config.Global.Prices.All).Inherit(Me)
        End Get
    End Property

    <DisplayName("Logování chyb")>
    <Category("Nastavení pro vývojáře")>
    <Description("")>
    Public Property ErrorLogEnabled() As Boolean
        Get
            ' Keys in this class start with 502: 502000xx for developer switches and 502001xx for
            ' test-mode e-mail settings. A new key must not reuse any of these numbers.
            Return GetValueBoolean(50200001, False)
        End Get
        Set(ByVal value As Boolean)
            ' The setter writes under the same number the getter reads. If the two keys ever
            ' differ, a saved value will not be read back.
            SetValueBoolean(50200001, value)
        End Set
    End Property


    ''' <summary>
    ''' Works together with DebugModePresetEmailAddress below.
    ''' </summary>
    <DisplayName("E-mail - Odesílat všechny e-maily pouze na přednastavený e-mail.")>
    <Category("Testovací režim")>
    <Description("")>
    Public Property DebugModeAllEmailsSendToPresetEmailAddress() As Boolean
        Get
            ' Off unless explicitly enabled.
            Return GetValueBoolean(50200101, False)
        End Get
        Set(ByVal value As Boolean)
            SetValueBoolean(50200101, value)
        End Set
    End Property

    ''' <summary>
    ''' Pairs with the switch above under the adjacent key 50200102. It matters only when
    ''' DebugModeAllEmailsSendToPresetEmailAddress reads True.
    ''' </summary>
    <DisplayName("E-mail - Přednastavený e-mail.")>
    <Category("Testovací režim")>
    <Description("")>
    Public Property DebugModePresetEmailAddress() As String
        Get
            Return GetValueString(50200102, "")
        End Get
        Set(ByVal value As String)
            ' The address is stored as given, with no format check here.
            SetValueString(50200102, value)
        End Set
    End Property

    Private Sub Options_ConfigurationLoaded() Handles MyBase.ConfigurationLoaded
    End Sub

    Private Sub Options_ConfigurationSaved() Handles MyBase.ConfigurationSaved

    End Sub

    ''' <summary>
    ''' Like Currencies, this is an expandable sub-object with no setter. Unlike Currencies, it has
    ''' no DisplayName, Category or Description attributes.
    ''' </summary>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Compatibility() As BackwardCompatibility
        Get
            ' Same per-access Inherit pattern as Currencies, giving the BackwardCompatibility
            ' switches declared below.
            Return Configuration(Of BackwardCompatibility).Inherit(Me)
        End Get
    End Property

End Class

''' <summary>
''' Ceny jsou dané verzí, pokud není zákazník aktuální. Pokud je zákazník, jede naprosto aktuální.
''' </summary>
Public Class BackwardCompatibility
    Inherits Configuration(Of BackwardCompatibility)

    ''' <summary>
    ''' The first three keys here, 10099005501 to 10099005503, exceed the Int32 range, so VB types
    ''' those literals as Long.
    ''' </summary>
    <DisplayName("Ceny - pracovat se složeným primárním klíčem")>
    <Category("Výpočet cen")>
    <Description("Lze zapnout od verze 9.2018.068")>
    Public Property EnableIDsLessPrices() As Boolean
        Get
            ' The first three switches read True when unset, so they are on unless explicitly
            ' turned off.
            Return GetValueBoolean(10099005501, True)
        End Get
        Set(ByVal value As Boolean)
            ' Turning this off stores False explicitly. An unset key would read as True because of
            ' the getter's default.
            SetValueBoolean(10099005501, value)
        End Set
    End Property

    <DisplayName("Zapnout převod do UNICODE")>
    <Category("Lokalizace")>
    <Description("Lze zapnout od verze 9.2018.85")>
    Public Property EnableUnicodeQueries() As Boolean
        Get
            Return GetValueBoolean(10099005502, True)
        End Get
        Set(ByVal value As Boolean)
            ' Same pattern as the other switches: the stored value replaces the default of True.
            SetValueBoolean(10099005502, value)
        End Set
    End Property

    <DisplayName("Zapnout systém OE čísel i s vozidly")>
    <Category("OE čísla")>
    <Description("V novějším systému už nebude OE číslo zobrazeno jen jako např. '8D0615405S', ale '8D0615405S (AUDI)'. Pozor, využívají se jiné tabulky v DB. ")>
    Public Property EnableOEWithManufacturers() As Boolean
        Get
            ' The description warns that this switch uses different database tables. Turning it on
            ' changes OE numbers from "8D0615405S" to "8D0615405S (AUDI)".
            Return GetValueBoolean(10099005503, True)
        End Get
        Set(ByVal value As Boolean)
            ' Turning this off stores False explicitly. An unset key would read as True because of
            ' the getter's default.
            SetValueBoolean(10099005503, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored under 110110, which is outside the 100990055xx block used by the other switches here,
    ''' so key allocation cannot assume a contiguous range.
    ''' </summary>
    <DisplayName("Objednávky - zapisovat do objednávky způsob platby")>
    <Category("Objednávky")>
    <Description("Lze zapnout od verze 9.2018.068")>
    Public Property WritePrefferedPaymentToOrder() As Boolean
        Get
            ' Unlike the switches above, this one is off when unset.
            Return GetValueBoolean(110110, False)
        End Get
        Set(ByVal value As Boolean)
            SetValueBoolean(110110, value)
        End Set
    End Property

End Class

End Namespace
