' Defines the VAT and automatic-accounting settings. Each stored property reads its value with a
' typed GetValue call and writes it with the matching SetValue call under one fixed numeric key,
' so a property's getter and setter have to keep the same key. Enum settings are stored as
' integers and cast back on read. AutomaticAccounting exposes AutomaticAccountingV2 as a read-only
' child obtained through Configuration(Of AutomaticAccountingV2).Inherit(Me). The
' System.ComponentModel attributes supply the caption, category and description shown when the
' object is edited in a property grid.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Ixleza.ERP.Config
Imports Ixleza.ElvaLia.Config

Namespace Config.Global.Accounting
    ''' <summary>
    ''' ConfigurableByBranch marks the whole class, and CountryModelV2 is the only property here
    ''' that repeats it.
    ''' </summary>
    <ConfigurableByBranch()>
    Public Class VAT
        Inherits Configuration(Of VAT)


        ''' <summary> Regionální model V2 </summary>
        <Browsable(True), ConfigurableByBranch()>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        <DisplayName("Regionální model V2"), Category("")>
        <Description("Nastavení způsobu výpočtů (položky, doklady, DPH...) a hodnot (DPH sazby...) poplatné dané zemi")>
        Public Property CountryModelV2 As NSCore.Culture.CountryModels
            Get
                ' The key is too large for Int32, so the literal is a Long. CType to an enum never
                ' checks membership, so the -1 passed here, or any stored integer, reaches callers
                ' unchanged even when no CountryModels member has that value.
                Return CType(Me.GetValueInteger(6009090024, -1), NSCore.Culture.CountryModels)
            End Get
            Set(ByVal value As NSCore.Culture.CountryModels)
                Me.SetValueInteger(6009090024, value)
            End Set
        End Property

        <CustomConverter(CustomConverters.EnumDescConverter)>
        <DisplayName("Výpočet DPH v cizí měně")>
        <Category("")>
        <Description("Způsob výpočtu DPH v cizí měně")>
        <[ReadOnly](False)>
        Public Property VATCalculationForeign As ForeignVATCalculationTypes
            Get
                Return CType(Me.GetValueInteger(6009090001, 0), ForeignVATCalculationTypes)
            End Get
            Set(ByVal value As ForeignVATCalculationTypes)
                Me.SetValueInteger(6009090001, value)
            End Set
        End Property

        <CustomConverter(CustomConverters.EnumDescConverter)>
        <DisplayName("Zdroj pro výpočet DPH")>
        <Category("")>
        <Description("")>
        <[ReadOnly](False)>
        Public Property VATSource() As VATSources
            Get
                Return CType(Me.GetValueInteger(51129081, 0), VATSources)
            End Get
            Set(ByVal value As VATSources)
                Me.SetValueInteger(51129081, value)
            End Set
        End Property

        <DisplayName("Sloučit zaokrouhlení v rozpisu DPH s běžnými položkami")>
        <Category("")>
        <Description("")>
        <[ReadOnly](False)>
        Public Property MergeRoundingItemsAndRegularItemsInVATOverview As Boolean
            Get
                ' MergeRoundingItemsAndRegularItemsInVATOverview and SplitRoundingByVATRates are
                ' independent flags on adjacent keys, and nothing here stops both from being set
                ' at once.
                Return Me.GetValueBoolean(51129082, 0)
            End Get
            Set(ByVal value As Boolean)
                Me.SetValueBoolean(51129082, value)
            End Set
        End Property

        <DisplayName("Zaokrouhlení rozdělit dle DPH sazeb")>
        <Category("")>
        <Description("")>
        <[ReadOnly](False)>
        Public Property SplitRoundingByVATRates As Boolean
            Get
                Return Me.GetValueBoolean(51129083, 0)
            End Get
            Set(ByVal value As Boolean)
                Me.SetValueBoolean(51129083, value)
            End Set
        End Property

        ''' <summary>
        ''' VATRates is an auto-property, not routed through GetValue/SetValue like its neighbours,
        ''' so its text lives only in this instance's backing field; its converter and editor handle
        ''' how it is shown and edited.
        ''' </summary>
        <DisplayName("Sazby DPH")>
        <Category("")>
        <Description("Nastavení sazeb DPH v různých zemích")>
        <CustomConverter(CustomConverters.VATRatesConverter)>
        <CustomEditor(CustomEditors.VATRatesEditor)>
        Public Property VATRates As String = ""
    End Class

    Public Class AutomaticAccounting
        Inherits Configuration(Of AutomaticAccounting)

#Region "Zjednodušení účetnictví Ixleza"
        Public Property AutomaticAccountingEnabled As Boolean
            Get
                Return Me.GetValueBoolean(6009090005, False)
            End Get
            Set(ByVal value As Boolean)
                Me.SetValueBoolean(6009090005, value)
            End Set
        End Property

        ''' <summary>
        ''' The getter runs again on each access and passes this instance to Inherit; no child
        ''' reference is kept in this class.
        ''' </summary>
        <Description("Účetnictví 2.0")>
        Public ReadOnly Property Accounting2 As AutomaticAccountingV2
            Get
                Return Configuration(Of AutomaticAccountingV2).Inherit(Me)
            End Get
        End Property
#End Region

    End Class

    Public Class AutomaticAccountingV2
        Inherits Configuration(Of AutomaticAccountingV2)

        <Description("Automaticky účtovat")>
        Public Property AutomaticAccountingEnabled As Boolean
            Get
                ' This flag uses key 6009090101, which is separate from the 6009090005 flag in
                ' AutomaticAccounting, so the two enable switches are stored independently.
                Return Me.GetValueBoolean(6009090101, False)
            End Get
            Set(ByVal value As Boolean)
                Me.SetValueBoolean(6009090101, value)
            End Set
        End Property

        <Description("Provádění automatického účtování")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property AutomaterMode As AutomaterModes
            Get
                ' The Schedulled member is passed as the fallback, which is 1. The integer read
                ' back is converted to the enum implicitly, while the setter stores CInt(value).
                Return Me.GetValueInteger(6009090102, AutomaterModes.Schedulled)
            End Get
            Set(value As AutomaterModes)
                Me.SetValueInteger(6009090102, CInt(value))
            End Set
        End Property

        <Description("Platná konfigurace")>
        Public Property ValidConfiguration As Integer
            Get
                Return Me.GetValueInteger(6009090103, -1)
            End Get
            Set(value As Integer)
                Me.SetValueInteger(6009090103, value)
            End Set
        End Property

        ''' <summary>
        ''' The members are explicitly 1 and 2, so no member has the value 0, and a stored 0 cast to
        ''' this enum matches neither mode.
        ''' </summary>
        Public Enum AutomaterModes
            <Description("Naplánovanou úlohou (menší zátěž)")>
            Schedulled = 1

            <Description("Okamžitě při změně (větší zátěž)")>
            Imeddiatelly = 2
        End Enum

    End Class


End Namespace
