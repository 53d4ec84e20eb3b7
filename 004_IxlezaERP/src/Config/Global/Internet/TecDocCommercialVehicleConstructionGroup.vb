' Holds three per-language texts for the TecDoc construction group page of commercial vehicles.
' Each is stored through the inherited localized-string accessors under its own fixed numeric key.
' A property grid shows them under one category, edited with the localized string editor and
' converter. The class and each property are marked ConfigurableByBranch.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocCommercialVehicleConstructionGroup
    Inherits Configuration(Of TecDocCommercialVehicleConstructionGroup)

    ''' <summary>
    ''' The list maps each language to one string. As a SortedList it keeps entries ordered by
    ''' language and rejects a second entry for the same language.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("TecDoc construction group"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110854)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            ' This key must match the getter's, or a stored title would never be read back by this
            ' property.
            SetValueLocalizedString(8110854L, value)
        End Set
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("TecDoc construction group"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110855)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110855L, value)
        End Set
    End Property

    ''' <summary>
    ''' The key is distinct from those of Title and Description, so the three texts are kept as
    ''' separate entries.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Nadpis stránky"), System.ComponentModel.Category("TecDoc construction group"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110856)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110856L, value)
        End Set
    End Property
End Class
End Namespace
