' Holds the page settings for a set of site pages, one class per page. Each class derives from
' Configuration(Of itself) and keeps no fields. Every value lives in the base class storage and is
' reached by a fixed numeric key that is passed to GetValueLocalizedString or
' SetValueLocalizedString. Each value is a SortedList keyed by Languages, with one string per
' language. System.ComponentModel attributes place every property in a property grid with a label
' and a category group. Blog stores nothing of its own and only hands out its BlogHome, Category
' and Post sections through Configuration(Of T).Inherit(Me).
Imports Ixleza.Configuration.ConfigurationAttribute
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture
Imports System.ComponentModel

Namespace Config.Global.Internet

	''' <summary>
	''' Carries Browsable and ConfigurableByBranch at class level as well as on each property. It
	''' declares no fields, so everything an instance reports comes from the base class accessors
	''' under the two keys below.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class Home
		Inherits Configuration(Of Home)

		''' <summary>
		''' The attribute stack here recurs on almost every localized property in the file.
		''' Browsable and DisplayName put the property in a property grid under the quoted label.
		''' Category groups it with its siblings. Description("") leaves the grid's help text blank.
		''' The editor and converter attributes name the localized-string handlers used for the
		''' SortedList(Of Languages, String) value.
		''' </summary>
		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Home")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads the per-language values stored under key 8110589. The setter passes the
				' same key, so the two numbers must change together. If they differ, the property
				' writes one stored value and reads back another.
				Return GetValueLocalizedString(8110589)
			End Get
			Set(value As SortedList(Of Languages, String))
				' This is the only call in Home that writes this value. The whole list is handed
				' over at once, with one entry per Languages key and entries kept in key order by
				' SortedList.
				SetValueLocalizedString(8110589, value)
			End Set
		End Property

		''' <summary>
		''' Same shape as Title, but uses key 8110590. The key alone links the property to its
		''' stored data. Renaming the property keeps the data, while changing the number points the
		''' property at a different stored value.
		''' </summary>
		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Home")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Uses key 8110590, one above Title's. No other property in this file uses either
				' number, so a new property needs a key that does not appear here.
				Return GetValueLocalizedString(8110590)
			End Get
			Set(value As SortedList(Of Languages, String))
				' Writes under the same key the getter reads. Keep this pair in step when editing.
				SetValueLocalizedString(8110590, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' The product page has seven localized properties: the usual Title, Description and
	''' ContentTitle, plus four grouped under an information-tab category. The base class is closed
	''' over ProductDetail, so whatever Configuration(Of T) does with its type parameter applies to
	''' this class.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class ProductDetail
		Inherits Configuration(Of ProductDetail)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Product detail")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Key 8110732 is shared by getter and setter. Page settings are matched to storage
				' only by number, so a typo here would silently read another setting.
				Return GetValueLocalizedString(8110732)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110732, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Product detail")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110733, the next key after Title's in this class.
				Return GetValueLocalizedString(8110733)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110733, value)
			End Set
		End Property

		''' <summary>
		''' ContentTitle carries a display label of its own, separate from Title's. The grid
		''' therefore shows the two as separate entries even though both sit in the "Product detail"
		''' group.
		''' </summary>
		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Product detail")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110734, which is written back by the matching setter below.
				Return GetValueLocalizedString(8110734)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110734, value)
			End Set
		End Property

		''' <summary>
		''' The category string differs from the three properties above. A property grid therefore
		''' lists this property and the next three in their own group, apart from Title, Description
		''' and ContentTitle.
		''' </summary>
		<Browsable(True)>
		<DisplayName("Nadpis v popisu")>
		<ConfigurableByBranch>
		<Category("Product detail - information tab")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property SeoPageProductDetailInformationTitle As SortedList(Of Languages, String)
			Get
				' The four information-tab properties use keys 8110923 through 8110926, in
				' declaration order. This getter takes the first of them.
				Return GetValueLocalizedString(8110923)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110923, value)
			End Set
		End Property

		''' <summary>
		''' The property name is public and used as written. Only the key 8110924 in its accessors
		''' ties it to stored data.
		''' </summary>
		<Browsable(True)>
		<DisplayName("Nadpis parametrů")>
		<ConfigurableByBranch>
		<Category("Product detail - information tab")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property SeoPageProductDetailInformationParamtersTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110924, matched by the setter below.
				Return GetValueLocalizedString(8110924)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110924, value)
			End Set
		End Property

		''' <summary>
		''' This property has no Browsable or ConfigurableByBranch attribute. With no
		''' BrowsableAttribute, System.ComponentModel treats a property as browsable, so it still
		''' appears in a property grid. Code that looks for ConfigurableByBranch will not find it on
		''' this property.
		''' </summary>
		<DisplayName("Nadpis OE")>
		<Category("Product detail - information tab")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property SeoPageProductDetailInformationOENumbersTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110925. The getter and setter still pair up the same way as the
				' fully attributed properties.
				Return GetValueLocalizedString(8110925)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110925, value)
			End Set
		End Property

		''' <summary>
		''' Has the same reduced attribute set as the property above: label, category, empty
		''' description, editor and converter only.
		''' </summary>
		<DisplayName("Nadpis Aplikací")>
		<Category("Product detail - information tab")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property SeoPageProductDetailInformationApplicationTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110926, the last key in the information-tab group.
				Return GetValueLocalizedString(8110926)
			End Get
			Set(value As SortedList(Of Languages, String))
				' Writes under key 8110926, matching the getter.
				SetValueLocalizedString(8110926, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' Article follows the three-property page pattern. Its keys run 8110592, 8110593 and 8110594
	''' in declaration order.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class Article
		Inherits Configuration(Of Article)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Article")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110592. Title comes first in this class, as it does in each
				' page class in this file.
				Return GetValueLocalizedString(8110592)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110592, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Article")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110593. The setter uses the same number.
				Return GetValueLocalizedString(8110593)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110593, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Article")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110594, matched by its setter.
				Return GetValueLocalizedString(8110594)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110594, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' Registration uses keys 8110619 to 8110621, in declaration order.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class Registration
		Inherits Configuration(Of Registration)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Registration")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110619. The setter below must pass the same number.
				Return GetValueLocalizedString(8110619)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110619, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Registration")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110620.
				Return GetValueLocalizedString(8110620)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110620, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Registration")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110621, which is also written by the setter below.
				Return GetValueLocalizedString(8110621)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110621, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' Login uses keys 8110634 to 8110636, in declaration order.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class Login
		Inherits Configuration(Of Login)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Login")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110634. Edit the getter and setter together.
				Return GetValueLocalizedString(8110634)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110634, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Login")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110635.
				Return GetValueLocalizedString(8110635)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110635, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Login")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110636, paired with its setter.
				Return GetValueLocalizedString(8110636)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110636, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' Contact uses keys 8110622 to 8110624. Those numbers sit between the Registration and Basket
	''' keys rather than next to Login's, because the keys are not assigned in class order.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class Contact
		Inherits Configuration(Of Contact)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Contact")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110622. The setter passes the same value.
				Return GetValueLocalizedString(8110622)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110622, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Contact")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110623.
				Return GetValueLocalizedString(8110623)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110623, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Contact")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110624, matched by the setter.
				Return GetValueLocalizedString(8110624)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110624, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' ErrorPage uses keys 8110637 to 8110639, in declaration order. The "Error Page" category
	''' string includes a space, unlike the class name.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class ErrorPage
		Inherits Configuration(Of ErrorPage)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Error Page")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110637. Getter and setter share this number.
				Return GetValueLocalizedString(8110637)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110637, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Error Page")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110638.
				Return GetValueLocalizedString(8110638)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110638, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Error Page")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110639, paired with the setter.
				Return GetValueLocalizedString(8110639)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110639, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' Dashboard's keys are not in declaration order. Description uses 8110642 and ContentTitle
	''' uses 8110641. Sorting the numbers to match the member order would swap the two stored
	''' values.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class Dashboard
		Inherits Configuration(Of Dashboard)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Dashboard")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110640.
				Return GetValueLocalizedString(8110640)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110640, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Dashboard")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110642, which is one above ContentTitle's key even though
				' Description is declared first.
				Return GetValueLocalizedString(8110642)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110642, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Dashboard")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110641. The setter below passes the same number, so the pair
				' stays consistent despite the out-of-order keys.
				Return GetValueLocalizedString(8110641)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110641, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' Information follows Dashboard's layout. Title uses 8110643, Description uses 8110645 and
	''' ContentTitle uses 8110644.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class Information
		Inherits Configuration(Of Information)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Information")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110643.
				Return GetValueLocalizedString(8110643)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110643, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Information")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110645, the higher of the two remaining keys, though
				' Description is declared before ContentTitle.
				Return GetValueLocalizedString(8110645)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110645, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Information")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110644, matched by the setter.
				Return GetValueLocalizedString(8110644)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110644, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' Basket uses keys 8110625 to 8110627, in declaration order.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class Basket
		Inherits Configuration(Of Basket)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Basket")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110625. The getter and setter must keep the same number.
				Return GetValueLocalizedString(8110625)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110625, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Basket")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110626.
				Return GetValueLocalizedString(8110626)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110626, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Basket")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110627, written back by the setter below.
				Return GetValueLocalizedString(8110627)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110627, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' Order uses 8110646 for Title, 8110648 for Description and 8110647 for ContentTitle. As in
	''' Dashboard, the numbers are not in member order.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class Order
		Inherits Configuration(Of Order)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Order")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110646.
				Return GetValueLocalizedString(8110646)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110646, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Order")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110648. The matching setter uses the same key.
				Return GetValueLocalizedString(8110648)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110648, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Order")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110647, which is one below Description's key.
				Return GetValueLocalizedString(8110647)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110647, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' OrderRecapitulation uses 8110649 for Title, 8110651 for Description and 8110650 for
	''' ContentTitle. Its category string is written with a space.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class OrderRecapitulation
		Inherits Configuration(Of OrderRecapitulation)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Order Recapitulation")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110649.
				Return GetValueLocalizedString(8110649)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110649, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("Order Recapitulation")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110651, the highest key in this class.
				Return GetValueLocalizedString(8110651)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110651, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Order Recapitulation")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110650, paired with the setter.
				Return GetValueLocalizedString(8110650)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110650, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' OrderSend uses 8110652 for Title, 8110655 for Description and 8110654 for ContentTitle.
	''' Unlike several classes above, its category string matches the class name exactly.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class OrderSend
		Inherits Configuration(Of OrderSend)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("OrderSend")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110652.
				Return GetValueLocalizedString(8110652)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110652, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popisek stránky")>
		<ConfigurableByBranch>
		<Category("OrderSend")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110655. The setter below passes the same key.
				Return GetValueLocalizedString(8110655)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110655, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("OrderSend")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110654, one below Description's key.
				Return GetValueLocalizedString(8110654)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110654, value)
			End Set
		End Property

	End Class

	''' <summary>
	''' Blog holds no localized values of its own. It groups three sections, each exposed as a
	''' read-only property built by Configuration(Of T).Inherit(Me). Its properties have no access
	''' modifier, which in a Visual Basic class makes them Public.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class Blog
		Inherits Configuration(Of Blog)

		''' <summary>
		''' CustomConverter here is the same attribute as CustomConverterAttribute used elsewhere,
		''' because Visual Basic lets the Attribute suffix be dropped. ExpandableClassConverter is
		''' named instead of the localized-string converter because the value is a whole
		''' configuration object, not a language list.
		''' </summary>
		<Browsable(True)>
		<ConfigurableByBranch>
		<DisplayName("Hlavní stránka")>
		<Category("Blog home")>
		<Description("")>
		<CustomConverter(CustomConverters.ExpandableClassConverter)>
		ReadOnly Property BlogHome As BlogHome
			Get
				' Inherit is called with this Blog instance on every read of the property.
				' BlogHome's own settings are changed through the properties of the returned
				' object, since this property has no setter.
				Return Configuration(Of BlogHome).Inherit(Me)
			End Get
		End Property

		<Browsable(True)>
		<ConfigurableByBranch>
		<DisplayName("Kategorie")>
		<Category("Category")>
		<Description("")>
		<CustomConverter(CustomConverters.ExpandableClassConverter)>
		ReadOnly Property Category As Category
			Get
				' Calls Inherit in the same way for the Category type, passing Me. The "Category"
				' string in the attribute above is only the grid group name.
				Return Configuration(Of Category).Inherit(Me)
			End Get
		End Property

		<Browsable(True)>
		<ConfigurableByBranch>
		<DisplayName("Příspěvek")>
		<Category("Post")>
		<Description("")>
		<CustomConverter(CustomConverters.ExpandableClassConverter)>
		ReadOnly Property Post As Post
			Get
				' Same pattern for Post. Of the three sections, only BlogHome's class appears in
				' this file.
				Return Configuration(Of Post).Inherit(Me)
			End Get
		End Property

	End Class

	''' <summary>
	''' BlogHome is the object returned by Blog.BlogHome. It uses the standard three localized
	''' properties with keys 8110735 to 8110737, in declaration order. It also carries its own
	''' ConfigurableByBranch marker at class level.
	''' </summary>
	<System.ComponentModel.Browsable(True)>
	<ConfigurableByBranch>
	Public Class BlogHome
		Inherits Configuration(Of BlogHome)

		<Browsable(True)>
		<DisplayName("Titulek stránky")>
		<ConfigurableByBranch>
		<Category("Blog home")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Title As SortedList(Of Languages, String)
			Get
				' Reads under key 8110735, the same number the setter passes.
				Return GetValueLocalizedString(8110735)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110735, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Popis stránky")>
		<ConfigurableByBranch>
		<Category("Blog home")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property Description As SortedList(Of Languages, String)
			Get
				' Reads under key 8110736. The display label on this Description is worded
				' differently from the other page classes' Description label.
				Return GetValueLocalizedString(8110736)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(8110736, value)
			End Set
		End Property

		<Browsable(True)>
		<DisplayName("Nadpis stránky")>
		<ConfigurableByBranch>
		<Category("Blog home")>
		<Description("")>
		<CustomEditorAttribute(CustomEditors.LocalizedStringEditor)>
		<CustomConverterAttribute(CustomConverters.LocalizedStringConverter)>
		Public Property ContentTitle As SortedList(Of Languages, String)
			Get
				' Reads under key 8110737, the last key used in this file.
				Return GetValueLocalizedString(8110737)
			End Get
			Set(value As SortedList(Of Languages, String))
				' Writes under key 8110737, matching the getter. Like every setter here, it hands
				' the whole language list to the base class in one call.
				SetValueLocalizedString(8110737, value)
			End Set
		End Property

	End Class

End Namespace
