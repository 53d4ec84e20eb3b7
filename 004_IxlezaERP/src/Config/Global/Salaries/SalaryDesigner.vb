' Holds one salary-designer flag, read as a Boolean under a single numeric key with False as its
' default. Its description says it decides whether licence commissions are applied during design.
Imports System.ComponentModel
Imports Ixleza.ElvaLia

Namespace Config.Global.Salaries

	''' <summary>
	''' Config used in salary designer
	''' </summary>
	Public Class SalaryDesigner
		Inherits Configuration(Of SalaryDesigner)

		<Browsable(True)>
		<DisplayName("Aplikovat provize z licencí")>
		<Category("")>
		<Description("Při návrhu aplikovat provize z licencí")>
		Public Property ApplyCommissions As Boolean
			Get
				Return GetValueBoolean(10010050L, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(10010050L, value)
			End Set
		End Property

	End Class

End Namespace
