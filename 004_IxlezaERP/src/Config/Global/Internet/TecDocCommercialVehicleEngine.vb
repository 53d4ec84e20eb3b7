' Keeps the title, description and content title for the TecDoc engine page of commercial vehicles
' as per-language lists. Each property calls the inherited GetValueLocalizedString and
' SetValueLocalizedString with one fixed numeric key. The attributes place all three under one
' property-grid category, with the localized string editor and converter.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocCommercialVehicleEngine
    Inherits Configuration(Of TecDocCommercialVehicleEngine)

    ''' <summary>
    ''' Each getter and setter pair shares one key. Changing the number on only one side splits
    ''' reading from writing.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("TecDoc Engine"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110851)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            ' The whole language-to-text list is handed over at once, with the same key that the
            ' getter above reads.
            SetValueLocalizedString(8110851L, value)
        End Set
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("TecDoc Engine"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110852)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110852L, value)
        End Set
    End Property

    ''' <summary>
    ''' This has its own key, distinct from the title and description keys in this class.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Nadpis stránky"), System.ComponentModel.Category("TecDoc Engine"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110853)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110853L, value)
        End Set
    End Property
End Class
End Namespace
