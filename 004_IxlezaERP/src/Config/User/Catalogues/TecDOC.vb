' Holds a user's display settings for TecDOC catalogue results as a ConfigurationUser(Of TecDOC)
' section. Each property reads and writes one numeric key through the inherited helpers, and a
' default is used when nothing is stored. The section is reached through AllConfiguration.TecDOC,
' and the enum and property attributes control how a property grid shows the values.
Namespace Config.User.Catalogues
Public Class TecDOC
    Inherits Config.ConfigurationUser(Of TecDOC)

    ''' <summary>
    ''' The members are unnumbered, so _Colpased is 0 and _Expanded is 1. These integers are what
    ''' gets stored, so reordering the members changes what saved values mean.
    ''' </summary>
    Public Enum GroupByRowInitialStates
        <System.ComponentModel.Description("Sbalené")> _Colpased
        <System.ComponentModel.Description("Rozbalené")> _Expanded
    End Enum

	<System.ComponentModel.DisplayName("Seskupit podle výrobce")>
	<System.ComponentModel.Category("Zobrazení")>
	<System.ComponentModel.Description("")>
	<System.ComponentModel.Browsable(True)>
	Property GroupResultsByBrand() As Boolean
		Get
			' Off by default.
			Return GetValueBoolean(10010005, False)
		End Get
		Set(value As Boolean)
			SetValueBoolean(10010005, value)
		End Set
	End Property

	<System.ComponentModel.DisplayName("Seskupit podle skupiny")>
	<System.ComponentModel.Category("Zobrazení")>
	<System.ComponentModel.Description("")>
	<System.ComponentModel.Browsable(True)>
	Property GroupResultsByName() As Boolean
		Get
			Return GetValueBoolean(10010006, False)
		End Get
		Set(value As Boolean)
			SetValueBoolean(10010006, value)
		End Set
	End Property

	<System.ComponentModel.DisplayName("Zobrazení seskupených položek")>
	<System.ComponentModel.Category("Zobrazení")>
	<System.ComponentModel.Description("Výchozí stav řádku pro seskupení (sbaleno,rozbaleno)")>
	<CustomConverter(CustomConverters.EnumDescConverter)>
	<System.ComponentModel.ReadOnly(False)>
	<System.ComponentModel.Browsable(True)>
	Property GroupByRowInitialState As GroupByRowInitialStates
		Get
			' The stored integer is returned as the enum. When nothing is stored, the default
			' _Expanded (value 1) is used, so grouped rows start expanded.
			Return GetValueInteger(10010007, GroupByRowInitialStates._Expanded)
		End Get
		Set(value As GroupByRowInitialStates)
			' Stores the enum's underlying integer under the same key the getter reads.
			SetValueInteger(10010007, value)
		End Set
	End Property

	<System.ComponentModel.DisplayName("Zobrazovat detaily položek")>
	<System.ComponentModel.Category("Zobrazení")>
	<System.ComponentModel.Description("Zobrazit obrázek, vlastnosti u každého řádku (v opačném případě pouze seznam položek)")>
	<System.ComponentModel.Browsable(True)>
	Property ViewDetails() As Boolean
		Get
			' Defaults to True, unlike the two grouping flags.
			Return GetValueBoolean(10010008, True)
		End Get
		Set(value As Boolean)
			SetValueBoolean(10010008, value)
		End Set
	End Property

	<System.ComponentModel.DisplayName("Zobrazovat sloupec filtrů")>
	<System.ComponentModel.Category("Pracovní plocha")>
	<System.ComponentModel.Description("")>
	<System.ComponentModel.Browsable(True)>
	Property ViewFilters() As Boolean
		Get
			Return GetValueBoolean(10010009, True)
		End Get
		Set(value As Boolean)
			SetValueBoolean(10010009, value)
		End Set
	End Property
End Class
End Namespace
