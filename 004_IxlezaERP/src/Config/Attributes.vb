Imports System

Namespace Config
	''' <summary>
	''' Pro vsechny objekty co obsahuji prefixy (napr.: mena) se vazbou na Provozovnu - Stredisko
	''' </summary>
	<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Property)>
	Public Class ConfigurableByBranch
		Inherits Attribute
	End Class
	''' <summary>
	''' Vlastni property ktera je interne v tride vypoctana, ale pro xml je mozno tento atrribut nastavit aby se neexportovala/neimportovala
	''' </summary>
	<AttributeUsage(AttributeTargets.Property)>
	Public Class InternalPropertyAttribute
		Inherits Attribute
	End Class
	''' <summary>
	''' Definice custom editoru
	''' </summary>
	<AttributeUsage(AttributeTargets.Property)>
	Public Class CustomEditorAttribute
		Inherits Attribute
		''' <summary>
		''' Fixed by the constructor argument when the attribute is applied and read-only
		''' afterwards.
		''' </summary>
		Public ReadOnly Property Editor As CustomEditors

		Public Sub New(Editor As CustomEditors)
			Me.Editor = Editor
		End Sub
	End Class
	''' <summary>
	''' Definice custom konvertoru
	''' </summary>
	<AttributeUsage(AttributeTargets.Property)>
	Public Class CustomConverterAttribute
		Inherits Attribute
		''' <summary>
		''' Fixed by the constructor argument when the attribute is applied and read-only
		''' afterwards. Each property can carry only one such converter.
		''' </summary>
		Public ReadOnly Property Converter As CustomConverters

		Public Sub New(Converter As CustomConverters)
			Me.Converter = Converter
		End Sub
	End Class
End Namespace
