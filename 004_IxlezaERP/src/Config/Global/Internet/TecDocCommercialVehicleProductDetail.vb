' Keeps three per-language texts for the TecDoc product detail page of commercial vehicles. Each
' is stored through the inherited localized-string accessors under its own fixed numeric key. The
' attributes group them under one property-grid category, edit them with the localized string
' editor and convert them with the localized string converter.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocCommercialVehicleProductDetail
    Inherits Configuration(Of TecDocCommercialVehicleProductDetail)

    ''' <summary>
    ''' The SortedList holds one string per language, ordered by language, and cannot take the same
    ''' language twice.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("TecDoc product detail"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110860)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            ' This must use the getter's key, or a written title would land where this property
            ' never reads.
            SetValueLocalizedString(8110860L, value)
        End Set
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("TecDoc product detail"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110861)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110861L, value)
        End Set
    End Property

    ''' <summary>
    ''' Its key differs from those of Title and Description, so the three texts are stored as
    ''' separate entries.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Nadpis stránky"), System.ComponentModel.Category("TecDoc product detail"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110862)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110862L, value)
        End Set
    End Property
End Class
End Namespace
