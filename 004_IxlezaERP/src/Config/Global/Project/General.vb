' Exposes three project-wide settings as typed properties over the Configuration(Of General) base:
' a day count for customer acceptance of charged tasks, a per-language reminder text, and the
' client zone address. Each property reads and writes one numeric key, and its getter and setter
' use that same key. Attributes control how each value appears and is edited in a property grid.
Imports System.ComponentModel
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Project

	Public Class General
		Inherits Configuration(Of General)

#Region "Odsouhlašení úlohy"

		<Browsable(True)>
		<DisplayName("Odsouhlašení úlohy")>
		<Category("Zpoplatněné úlohy")>
		<Description("Doba (dny) jakou má zákazník od nacenění úlohy po její odsouhlašení.")>
		Public Property ChargedTaskDaysForAcceptance As Integer
			Get
				' The second argument, 7, is the default day count handed to the base class, and
				' the setter writes back under the same key 5005001.
				Return GetValueInteger(5005001L, 7)
			End Get
			Set(value As Integer)
				SetValueInteger(5005001L, value)
			End Set
		End Property

#End Region

#Region "Text odsouhlašení placené úlohy"

		''' <summary>
		''' This is the only property in this class marked ConfigurableByBranch. Its value is a
		''' SortedList keyed by language, edited and converted by the localized-string editor and
		''' converter named below.
		''' </summary>
		<Browsable(True)>
		<ConfigurableByBranch>
		<DisplayName("Text odsouhlašení placené úlohy")>
		<Category("Zpoplatněné úlohy")>
		<Description("Text upozornění na zpoplatněnou úlohu zobrazovaný v reportu, odesílaném zákazníkovi.")>
		<CustomEditor(CustomEditors.LocalizedStringEditor)>
		<CustomConverter(CustomConverters.LocalizedStringConverter)>
		Public Property ChargedTaskRemainderText As SortedList(Of Languages, String)
			Get
				' Unlike the other getters in this file, no default is passed here. The key value
				' matches the one the setter writes.
				Return GetValueLocalizedString(5005002)
			End Get
			Set(value As SortedList(Of Languages, String))
				SetValueLocalizedString(5005002L, value)
			End Set
		End Property

#End Region

#Region "Adresa Klientské zóny"

		<Browsable(True)>
		<DisplayName("Adresa klientské zóny")>
		<Category("Klientská zóna")>
		<Description("Internetová adresa klientské zóny.")>
		Public Property ClientZoneAddress As String
			Get
				Return GetValueString(5005003, "")
			End Get
			Set(value As String)
				SetValueString(5005003, value)
			End Set
		End Property

#End Region

	End Class

End Namespace
