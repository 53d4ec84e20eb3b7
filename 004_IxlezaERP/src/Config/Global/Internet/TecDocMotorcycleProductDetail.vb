' Keeps three localized texts for the TecDoc product detail page of motorcycles, which
' TecDocMotorcycle.ProductDetail reaches through Configuration(Of T).Inherit. Each property calls
' the inherited GetValueLocalizedString or SetValueLocalizedString with a fixed numeric key of its
' own. The attributes put the texts in one property-grid category, edited and converted as
' localized strings.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocMotorcycleProductDetail
    Inherits Configuration(Of TecDocMotorcycleProductDetail)

    ''' <summary>
    ''' The SortedList holds at most one title per language, ordered by language.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("TecDoc product detail"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110878)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            ' The key here must match the getter's for a written title to be read back.
            SetValueLocalizedString(8110878L, value)
        End Set
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("TecDoc product detail"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110879)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110879L, value)
        End Set
    End Property

    ''' <summary>
    ''' The key is distinct from the title and description keys, so the three texts are stored
    ''' separately.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Nadpis stránky"), System.ComponentModel.Category("TecDoc product detail"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110880)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110880L, value)
        End Set
    End Property
End Class
End Namespace
