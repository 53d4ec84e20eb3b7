' Holds the per-branch e-shop catalog display settings: whether TecDOC manufacturer names are
' shown, which technical parameters are shown, and where and how a Laximo lookup with no match is
' redirected. Each property is a thin wrapper. Its getter reads through an inherited
' Configuration(Of EshopV9CatalogOptions) getter with a numeric key and a default, and its setter
' writes through the matching setter with the same key. The System.ComponentModel attributes
' control how a property grid lists, labels and groups each setting.
Imports System.ComponentModel

Namespace Config.Global.Internet
    <ConfigurableByBranch>
    Public Class EshopV9CatalogOptions
        Inherits Configuration(Of EshopV9CatalogOptions)

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Název výrobce podle TecDOC")>
        <Category("TecDOC")>
        <Description("Zobrazit název výrobce podle TecDOC namísto výsrobce který je uveden v systému")>
        Public Property ShowTecDocMarks As Boolean
            Get
                ' True is passed as the default, so the TecDOC name is shown until someone turns
                ' it off; the setter must keep key 8110043 or a written value would not be read
                ' back.
                Return GetValueBoolean(8110043, True)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110043, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Zobrazení technických vlastností")>
        <Category("TecDOC")>
        <Description("")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property ShowTecDocParams As TechParamsOptions
            Get
                ' The stored integer becomes a TechParamsOptions by implicit conversion with no
                ' range check. An unset value of 0 yields ShowAll, and a stored 7 comes back as an
                ' undefined enum value.
                Return GetValueInteger(8110044, 0)
            End Get
            Set(value As TechParamsOptions)
                SetValueInteger(8110044, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Laximo redirect - V případě nenalezení shody bude místo 404 stránky přesměrování na vlastní URL.")>
        <Category("Laximo")>
        <Description("Např. http://example.com")>
        Public Property LaximoRedirectURLIfNotFoundMatch As String
            Get
                Return GetValueNString(8110960, "")
            End Get
            Set(value As String)
                SetValueNString(8110960, value)
            End Set
        End Property

        <Browsable(True), ConfigurableByBranch()>
        <DisplayName("Laximo redirect - Přesměrovat URL ihned")>
        <Category("Laximo")>
        <Description("ANO - Přesmeruje ihned | NE - Vloží odkaz na URL k formuláři na stránce 404")>
        Public Property LaximoRedirectIfNotFoundMatch As Boolean
            Get
                ' Defaults to False. It works as a pair with LaximoRedirectURLIfNotFoundMatch,
                ' which holds the address this flag acts on, as the display texts state.
                Return GetValueBoolean(8110961, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110961, value)
            End Set
        End Property

        ''' <summary>
        ''' Members are persisted by their numeric value through SetValueInteger, so renumbering a
        ''' member changes what settings already saved under 8110044 mean.
        ''' </summary>
        Public Enum TechParamsOptions
            <Description("Všechny dostupné technické vlastnosti")>
            ShowAll = 0
            <Description("Technické vlastnosti pouze z TecDOC")>
            ShowTecDOC = 1
            <Description("Technické vlastnosti pouze ze systému")>
            ShowSystem = 2
            <Description("Technické vlastnosti pouze z TecDOC")>
            ShowTecDOCOnly = 3
            <Description("Technické vlastnosti pouze ze systému")>
            ShowSystemOnly = 4
        End Enum

    End Class
End Namespace
