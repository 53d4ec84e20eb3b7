' Stores three localized page texts for the TecDoc manufacturer page of commercial vehicles. Each
' property is a thin pair of calls into the inherited localized-string accessors, bound to a fixed
' numeric key. Browsable, DisplayName and Category group the three in a property grid, and the
' custom editor and converter handle the per-language list.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocCommercialVehicleManufacturer
    Inherits Configuration(Of TecDocCommercialVehicleManufacturer)

    ''' <summary>
    ''' The value is a SortedList keyed by language, so each language holds at most one title and
    ''' the entries stay sorted by key.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("TecDoc Manufacturer"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110845)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            ' The key here must equal the one passed by the getter, or the pair stops
            ' round-tripping.
            SetValueLocalizedString(8110845L, value)
        End Set
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("TecDoc Manufacturer"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110846)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110846L, value)
        End Set
    End Property

    ''' <summary>
    ''' The key is separate from the Title and Description keys, so each of the three texts has its
    ''' own stored entry.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Nadpis stránky"), System.ComponentModel.Category("TecDoc Manufacturer"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110847)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110847L, value)
        End Set
    End Property
End Class
End Namespace
