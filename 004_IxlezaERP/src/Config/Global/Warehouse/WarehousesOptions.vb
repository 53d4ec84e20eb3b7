' Declares branch-level warehouse settings as properties of a Configuration(Of WarehousesOptions)
' subclass. Each property is backed by a numeric key passed to the inherited GetValue and SetValue
' helpers, and System.ComponentModel attributes give the label, category and visibility shown in a
' property grid. The getter and setter of one property must use the same key, and the default
' passed to the getter applies when no value is stored. The three primary-warehouse properties
' turn any stored value that is not positive into -1.
Imports Ixleza.Core
Namespace Config.Global.Warehouse

	''' <summary>
	''' Globální nastavení pro sklady
	''' </summary>
	<ConfigurableByBranch()>
	Public Class WarehousesOptions
		Inherits Configuration(Of WarehousesOptions)

		<System.ComponentModel.Browsable(True)>
		<ConfigurableByBranch()>
		<System.ComponentModel.DisplayName("Povolit příjem na vedlejší sklady")>
		<System.ComponentModel.Category("Nastavení skladů")>
		<System.ComponentModel.Description("")>
		Property PovolitPrijemNaVedlejsiSklady As Boolean
			Get
				' Reads as False when no value is stored under this key.
				Return GetValueBoolean(700100040, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(700100040, value)
			End Set
		End Property

		<System.ComponentModel.Browsable(True)>
		<ConfigurableByBranch()>
		<System.ComponentModel.DisplayName("Nabízet převod chyb v dodávce")>
		<System.ComponentModel.Category("Nastavení skladů")>
		<System.ComponentModel.Description("")>
		Property NabizetPrevodChybvDodavce As Boolean
			Get
				' Reads as False when nothing is stored, and writes under the same key.
				Return GetValueBoolean(700100041, False)
			End Get
			Set(value As Boolean)
				SetValueBoolean(700100041, value)
			End Set
		End Property


		''' <summary>
		''' Holds a warehouse ID chosen through the warehouse selector editor and converter named in
		''' the attributes; -1 means no warehouse is set.
		''' </summary>
		<System.ComponentModel.Browsable(True)>
		<ConfigurableByBranch()>
		<CustomEditor(CustomEditors.WarehouseSelectorEditor)>
		<CustomConverter(CustomConverters.WarehouseSelectorConverter)>
		<System.ComponentModel.DisplayName("Primární sklad - nedodané zboží")>
		<System.ComponentModel.Category("Primární sklady")>
		<System.ComponentModel.Description("")>
		Property SkladNedodaneZbozi As Integer
			Get

				' A stored 0 or a negative number both read as -1. For example, storing 0 and then
				' reading gives -1, while a stored 12 reads back as 12.
				Dim Value As Integer = GetValueInteger(1000101, -1)
				If Value > 0 Then
					Return Value
				Else
					Return -1
				End If

			End Get
			Set(value As Integer)
				' Writes the value unchanged, so the conversion to -1 happens only on read.
				SetValueInteger(1000101, value)
			End Set
		End Property

		<System.ComponentModel.Browsable(True)>
		<ConfigurableByBranch()>
		<CustomEditor(CustomEditors.WarehouseSelectorEditor)>
		<CustomConverter(CustomConverters.WarehouseSelectorConverter)>
		<System.ComponentModel.DisplayName("Primární sklad - poškozené zboží")>
		<System.ComponentModel.Category("Primární sklady")>
		<System.ComponentModel.Description("")>
		Property SkladPoskozeneZbozi As Integer
			Get

				' Same rule as SkladNedodaneZbozi: only a positive stored ID is returned.
				Dim Value As Integer = GetValueInteger(1000102, -1)
				If Value > 0 Then
					Return Value
				Else
					Return -1
				End If

			End Get
			Set(value As Integer)
				SetValueInteger(1000102, value)
			End Set
		End Property

		<System.ComponentModel.Browsable(True)>
		<ConfigurableByBranch()>
		<CustomEditor(CustomEditors.WarehouseSelectorEditor)>
		<CustomConverter(CustomConverters.WarehouseSelectorConverter)>
		<System.ComponentModel.DisplayName("Primární sklad - neobjednané zboží")>
		<System.ComponentModel.Category("Primární sklady")>
		<System.ComponentModel.Description("")>
		Property SkladNeobjednaneZbozi As Integer
			Get

				' Same rule again: a stored value of zero or below reads as -1.
				Dim Value As Integer = GetValueInteger(1000103, -1)
				If Value > 0 Then
					Return Value
				Else
					Return -1
				End If

			End Get
			Set(value As Integer)
				SetValueInteger(1000103, value)
			End Set
		End Property

	End Class


End Namespace
