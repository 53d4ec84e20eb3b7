' Keeps three per-language texts for the TecDoc construction group page of motorcycles. Each text
' is stored through the inherited localized-string accessors under a fixed numeric key of its own.
' TecDocMotorcycle exposes this class as its ConstructionGroup child through Configuration(Of
' T).Inherit. The attributes show the three texts in one property-grid category with the localized
' string editor and converter.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocMotorcycleConstructionGroup
    Inherits Configuration(Of TecDocMotorcycleConstructionGroup)

    ''' <summary>
    ''' The SortedList holds one title per language, sorted by language, and refuses a duplicate
    ''' language.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("TecDoc construction group"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110872)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            ' The setter's key must equal the getter's for the title to round-trip.
            SetValueLocalizedString(8110872L, value)
        End Set
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("TecDoc construction group"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110873)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110873L, value)
        End Set
    End Property

    ''' <summary>
    ''' The key is separate from the two above, so the heading does not share storage with them.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Nadpis stránky"), System.ComponentModel.Category("TecDoc construction group"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110874)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110874L, value)
        End Set
    End Property
End Class
End Namespace
