' Stores three per-language texts for the TecDoc manufacturer page of motorcycles. It is obtained
' through TecDocMotorcycle.Manufacturer by Configuration(Of T).Inherit. Each property is a get/set
' pair into the inherited localized-string accessors, bound to one fixed numeric key. The
' attributes group the texts in one property-grid category with the localized string editor and
' converter.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocMotorcycleManufacturer
    Inherits Configuration(Of TecDocMotorcycleManufacturer)

    ''' <summary>
    ''' The per-language list allows one title per language, since a SortedList rejects duplicate
    ''' keys.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("TecDoc Manufacturer"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110863)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            ' This must pass the same key as the getter, or a saved title is not what the getter
            ' returns.
            SetValueLocalizedString(8110863L, value)
        End Set
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("TecDoc Manufacturer"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110864)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110864L, value)
        End Set
    End Property

    ''' <summary>
    ''' The key is distinct from the other two in this class, so each text keeps its own entry.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Nadpis stránky"), System.ComponentModel.Category("TecDoc Manufacturer"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110865)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110865L, value)
        End Set
    End Property
End Class
End Namespace
