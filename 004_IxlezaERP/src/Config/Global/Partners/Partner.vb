' Holds partner-card defaults for a property grid: the invoicing period, customer credit limits
' and the figures they relate to, supplier price-policy and ownership flags, and the default price
' level for a new card. Every property is a thin wrapper over the inherited keyed accessors, each
' with its own numeric key and fallback value.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Partners
	Public Class Partner : Inherits Configuration(Of Partner)

		<CustomConverter(CustomConverters.EnumDescConverter)>
		<DisplayName("Výchozí interval fakturace zákazníka")>
		<Category("Fakturace")>
		<Description("")>
		Public Property DefaultInvoicingPeriod As InvoicingPeriod
			Get
				' The enum travels as its integer value, and the fallback 0 stands for the
				' InvoicingPeriod member with value 0, so renumbering that enum would change what
				' stored numbers mean.
				Return GetValueInteger(5594458001, 0)
			End Get
			Set(value As InvoicingPeriod)
				SetValueInteger(5594458001, value)
			End Set
		End Property

		<DisplayName("Základní kredit zákazníka")>
		<Category("Kredit")>
		<Description("")>
		Public Property DefaultCustomerCredit As Double
			Get
				' Credit settings come in normal/overdue pairs on neighbouring keys (…901/…902 and
				' …992/…993); the overdue percentage has the lower fallback, 20 against 50.
				Return GetValueDouble(1009959901, 100.0)
			End Get
			Set(value As Double)
				SetValueDouble(1009959901, value)
			End Set
		End Property
		<DisplayName("Základní kredit zákazníka (po splatnosti)")>
		<Category("Kredit")>
		<Description("")>
		Public Property DefaultCustomerCreditOverdue As Double
			Get
				Return GetValueDouble(1009959902, 100.0)
			End Get
			Set(value As Double)
				SetValueDouble(1009959902, value)
			End Set
		End Property

		<DisplayName("Kredit zákazníka (%)")>
		<Category("Kredit")>
		<Description("Kredit zákazníka v procentech z průměrného měsíčního obratu za referenční období")>
		Public Property CustomerCreditPercent As Double
			Get
				Return GetValueDouble(1009959992, 50.0)
			End Get
			Set(value As Double)
				SetValueDouble(1009959992, value)
			End Set
		End Property
		<DisplayName("Kredit zákazníka (%) (po splatnosti)")>
		<Category("Kredit")>
		<Description("Kredit zákazníka v procentech z průměrného měsíčního obratu za referenční období")>
		Public Property CustomerCreditPercentOverdue As Double
			Get
				' Percentages are plain Double values such as 50.0, not fractions such as 0.5.
				Return GetValueDouble(1009959993, 20.0)
			End Get
			Set(value As Double)
				SetValueDouble(1009959993, value)
			End Set
		End Property

		<DisplayName("Referenční období (počet měsíců)")>
		<Category("Kredit")>
		<Description("")>
		Public Property CustomerCreditReferenceMonths As Integer
			Get
				Return GetValueInteger(1009959994, 6)
			End Get
			Set(value As Integer)
				SetValueInteger(1009959994, value)
			End Set
		End Property

		<DisplayName("Minimální obrat pro automatický výpočet")>
		<Category("Kredit")>
		<Description("")>
		Public Property CustomerCreditMinReferenceTurnover As Double
			Get
				Return GetValueDouble(1009959995, 100.0)
			End Get
			Set(value As Double)
				SetValueDouble(1009959995, value)
			End Set
		End Property

		<DisplayName("Globální cenová politika u nového dodavatele")>
		<Category("Dodavatel")>
		<Description("")>
		Public Property SupplierGlobalPricePolicyByDefault As Boolean
			Get
				' Keys 1009959815 and 1009549815 differ by a single digit, so a slip when editing
				' either one would make it read the other setting.
				Return GetValueBoolean(1009959815, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(1009959815, value)
			End Set
		End Property

		<DisplayName("Nastavit uživatele jako vlastníka")>
		<Category("Odběratel")>
		<Description("Nastavit u nově zavedené karty jako vlastníka uživatele, který kartu zavedl.")>
		Public Property ConsiderUserCreatedAsOwner As Boolean
			Get
				Return GetValueBoolean(1009549815, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(1009549815, value)
			End Set
		End Property


#Region "Výchozí nastavení karty partnera"

		''' <summary>
		''' Stores an integer price-level choice made through the selector editor and shown through
		''' its converter; the fallback is 0.
		''' </summary>
		<CustomEditor(CustomEditors.PriceLevelSelectorEditor)>
		<CustomConverter(CustomConverters.PriceLevelSelectorConverter)>
		<DisplayName("Výchozí cenová hladina")>
		<Category("Výchozí nastavení karty partnera")>
		<Description("Při zakládání nové karty bude nastavena vybraná cenová hladina")>
		Public Property DefaultSettingsCustomerPayer As Integer
			Get
				Return GetValueInteger(1009959912, 0)
			End Get
			Set(value As Integer)
				SetValueInteger(1009959912, value)
			End Set
		End Property


#End Region

	End Class
End Namespace
