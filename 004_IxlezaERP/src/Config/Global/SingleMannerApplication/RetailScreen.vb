' Holds retail-screen settings as properties over Configuration(Of RetailScreen). They cover an
' automatic reset of a found item with its interval, and two fallback searches, by catalogue codes
' and by internal codes. Each getter and its setter share one key. Every Boolean here defaults to
' True, and the interval defaults to 30.
Imports System.ComponentModel
Imports Ixleza.ElvaLia

Namespace Config.Global.SingleMannerApplication

	Public Class RetailScreen
		Inherits Configuration(Of RetailScreen)

		<DisplayName("Automaticky resetovat vyhledanou položku")>
		<Category("Automatický reset")>
		<Description("Po vyhledání se položka automaticky resetuje po uplynutí nastaveného časového intervalu.")>
		Public Property AutoReset As Boolean
			Get
				Return GetValueBoolean(110022001L, True)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110022001L, value)
			End Set
		End Property

		''' <summary>
		''' The description gives this value in seconds, so the default of 30 resets a found item
		''' half a minute after the search. It sits in the same category as AutoReset.
		''' </summary>
		<DisplayName("Interval automatického resetu vyhledané položky")>
		<Category("Automatický reset")>
		<Description("(interval v sekundách)")>
		Public Property AutoResetInterval As Integer
			Get
				Return GetValueInteger(110022002L, 30)
			End Get
			Set(value As Integer)
				SetValueInteger(110022002L, value)
			End Set
		End Property

		''' <summary>
		''' By its description, this search runs only when the barcode lookup finds nothing, and it
		''' is on by default.
		''' </summary>
		<DisplayName("Hledat v katalogovém čísle")>
		<Category("Možnosti hledání")>
		<Description("Pokud není položka nalezena pomocí čárového kódu, bude provedeno hledání v kódech položek (katalogová čísla)")>
		Public Property SearchForCodes As Boolean
			Get
				Return GetValueBoolean(110022003L, True)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110022003L, value)
			End Set
		End Property


		''' <summary>
		''' It uses a separate key from SearchForCodes, so the catalogue-number and internal-number
		''' fallbacks can be toggled independently.
		''' </summary>
		<DisplayName("Hledat v interním kódu")>
		<Category("Možnosti hledání")>
		<Description("Pokud není položka nalezena pomocí čárového kódu, bude provedeno hledání v interních číslech položek (produktová čísla)")>
		Public Property SearchForCodesInternal As Boolean
			Get
				Return GetValueBoolean(110022004L, True)
			End Get
			Set(value As Boolean)
				SetValueBoolean(110022004L, value)
			End Set
		End Property

	End Class

End Namespace
