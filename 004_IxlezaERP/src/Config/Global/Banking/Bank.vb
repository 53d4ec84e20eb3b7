' Describes the banking section of the global settings for a property grid: Bank exposes statement
' and payment-order settings as expandable, read-only sub-objects, and BankStatements holds the
' folder that downloaded statements are imported from.
Imports System.ComponentModel
Imports Ixleza.ERP.Config.[Global].Banking
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ElvaLia.SQLClient

Namespace Config.Global.Banking
	Public Class Bank
		Inherits Configuration(Of Bank)

		<CustomConverter(CustomConverters.ExpandableClassConverter)>
		<DisplayName("Nastavení výpisů")>
		<Category("Bankovný výpisy")>
		Public ReadOnly Property BankStatements As BankStatements
			Get
				' Nothing is cached in Bank; each read asks the shared Inherit call for a
				' BankStatements built from this instance.
				Return Configuration(Of BankStatements).Inherit(Me)
			End Get
		End Property

		<CustomConverter(CustomConverters.ExpandableClassConverter)>
		<DisplayName("Nastavení příkazů")>
		<Category("Příkazy k úhradě")>
		Public ReadOnly Property BankReceipts As BankReceipts
			Get
				Return Configuration(Of BankReceipts).Inherit(Me)
			End Get
		End Property

	End Class

	Public Class BankStatements
		Inherits Configuration(Of BankStatements)

		<DisplayName("Složka s výpisy")>
		<Description("Složka kde se nacházejí stažené bankovní výpisy")>
		<Category("Import výpisů")>
		Public Property BankStatementsImportFolder As String
			Get
				Return GetValueString(4, "")
			End Get
			Set(value As String)
				SetValueString(4, value)
			End Set
		End Property

	End Class
End Namespace
