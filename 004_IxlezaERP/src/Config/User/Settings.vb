' Declares the per-user ContactCenter and Project settings sections. Each is a ConfigurationUser
' subclass whose properties read and write one numeric key through the inherited GetValue and
' SetValue helpers. Enum-typed settings are stored as their integer values, and the Description
' attributes give the text that EnumDescConverter is declared to display. Both sections are
' exposed through AllConfiguration.
Imports System.ComponentModel

Namespace Config.User
	Public Class ContactCenter
		Inherits ConfigurationUser(Of ContactCenter)

		''' <summary>
		''' The explicit numbers are what gets stored, so changing them changes how saved settings
		''' are read.
		''' </summary>
		Enum ContactCenterVersions
			<Description("Základní")> [_original] = 0
			<Description("Verze 2.0")> [_V2] = 1
		End Enum

		Enum BasketItemMarginValueType
			''' <summary>
			''' -1 is the value used when nothing is stored for either margin setting.
			''' </summary>
			<Description("(výchozí nastavení)")> [_Default] = -1
			<Description("Obchodní marže")> ProfitMargin = 1
			<Description("Obchodní přirážka")> TradingMargin = 2
		End Enum

		Enum HistoryModes
			<Description("Ukládat vše")> All = 1
			<Description("Ukládat jen nejnovější")> LastOnly = 2
		End Enum


		<DisplayName("Verze kontaktního centra")>
		<Category("Kontaktní centrum")>
		<Description("")>
		<CustomConverter(CustomConverters.EnumDescConverter)>
		<[ReadOnly](False)>
		<Browsable(True)>
		Property ContactCenterVersion As ContactCenterVersions
			Get
				' When nothing is stored, the default _original (0) is used.
				Return GetValueInteger(100050051, ContactCenterVersions._original)
			End Get
			Set(value As ContactCenterVersions)
				SetValueInteger(100050051, value)
			End Set
		End Property

		<DisplayName("Režim call-centra")>
		<Category("Kontaktní centrum")>
		<Description("")>
		<Browsable(True)>
		Property CallCenterEnabled As Boolean
			Get
				Return GetValueBoolean(979920791, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(979920791, value)
			End Set
		End Property

		<DisplayName("Nové kontaktní centrum pro každého zákazníka")>
		<Category("Kontaktní centrum")>
		<Description("")>
		<Browsable(True)>
		Property OpenNewCenterForEachCustomer As Boolean
			Get
				' Defaults to True, unlike the other contact-centre flags.
				Return GetValueBoolean(979920792, True)
			End Get
			Set(value As Boolean)
				SetValueBoolean(979920792, value)
			End Set
		End Property

		<DisplayName("Zobrazovat tel.hovory pro všechna střediska")>
		<Category("Kontaktní centrum")>
		<Description("")>
		<Browsable(True)>
		Property ShowCallsForAllBranches As Boolean
			Get
				Return GetValueBoolean(979920793, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(979920793, value)
			End Set
		End Property


		<DisplayName("Zobrazení marže (položka košíku)")>
		<Category("Položka košíku")>
		<Description("")>
		<CustomConverter(CustomConverters.EnumDescConverter)>
		<[ReadOnly](False)>
		<Browsable(True)>
		Property BasketItemMargin As BasketItemMarginValueType
			Get
				' Falls back to _Default (-1) when nothing is stored under this key.
				Return GetValueInteger(100061001, BasketItemMarginValueType._Default)
			End Get
			Set(value As BasketItemMarginValueType)
				SetValueInteger(100061001, value)
			End Set
		End Property

		<DisplayName("Zobrazení marže (výběr dodavatele)")>
		<Category("Výběr dodavatele")>
		<Description("")>
		<CustomConverter(CustomConverters.EnumDescConverter)>
		<[ReadOnly](False)>
		<Browsable(True)>
		Property SupplierSelectionMargin As BasketItemMarginValueType
			Get
				Return GetValueInteger(100061002, BasketItemMarginValueType._Default)
			End Get
			Set(value As BasketItemMarginValueType)
				SetValueInteger(100061002, value)
			End Set
		End Property

		<DisplayName("Započítat příplatky do ceny")>
		<Category("Výběr dodavatele")>
		<Description("Zda mají/nemají být započteny ceny příplatků za vratné díly v prodejní ceně")>
		<[ReadOnly](False)>
		<Browsable(True)>
		Property IncludeSurchargeIntoPrice As Boolean
			Get
				' The key stores the opposite of the property. The getter negates the stored flag,
				' so with nothing stored (False) the property reads True, and setting True stores
				' False.
				Return GetValueBoolean(979928892, False) = False
			End Get
			Set(value As Boolean)
				' Negates again on write, which keeps the inversion consistent with the getter.
				SetValueBoolean(979928892, value = False)
			End Set
		End Property

		<DisplayName("Ukládání historie hledání")>
		<Category("Možnosti historie")>
		<Description("")>
		<CustomConverter(CustomConverters.EnumDescConverter)>
		<[ReadOnly](False)>
		<Browsable(True)>
		Property HistoryMode As HistoryModes
			Get
				' Defaults to LastOnly (2) when nothing is stored.
				Return GetValueInteger(979928895, HistoryModes.LastOnly)
			End Get
			Set(value As HistoryModes)
				SetValueInteger(979928895, value)
			End Set
		End Property


	End Class



	Public Class Project
		Inherits ConfigurationUser(Of Project)

		''' <summary>
		''' Has no Browsable attribute, so property grids treat this property as browsable by
		''' default.
		''' </summary>
		<System.ComponentModel.DisplayName("Rozbalovat seskupené řádky")>
		<System.ComponentModel.Category("Uživatelské prostředí")>
		Property GroupByRowsExpanded() As Boolean
			Get
				' Off by default.
				Return GetValueBoolean(100071001, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(100071001, value)
			End Set
		End Property


	End Class

End Namespace
