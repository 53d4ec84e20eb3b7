' Holds the localized title, description and content title for the TecDoc engine page of
' motorcycles. It is reached from TecDocMotorcycle.Engine through Configuration(Of T).Inherit.
' Each property forwards to the inherited GetValueLocalizedString or SetValueLocalizedString with
' its own fixed numeric key. The attributes give a single property-grid category with the
' localized string editor and converter.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocMotorcycleEngine
    Inherits Configuration(Of TecDocMotorcycleEngine)

    ''' <summary>
    ''' The getter and setter pair on one key, and both numbers must change together.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("TecDoc Engine"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110869)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110869L, value)
        End Set
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("TecDoc Engine"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            ' Each language maps to one string, and a SortedList keeps these entries in language
            ' order.
            Return GetValueLocalizedString(8110870)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110870L, value)
        End Set
    End Property

    ''' <summary>
    ''' The key differs from Title's and Description's, so the heading is a separate stored entry.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Nadpis stránky"), System.ComponentModel.Category("TecDoc Engine"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110871)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110871L, value)
        End Set
    End Property
End Class
End Namespace
