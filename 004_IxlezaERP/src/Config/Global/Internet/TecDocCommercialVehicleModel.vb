' Provides the localized title, description and content title for the TecDoc model page of
' commercial vehicles. All three are read and written through the inherited localized-string
' accessors, each bound to one fixed numeric key. The attributes put them in a single
' property-grid category and attach the localized string editor and converter.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocCommercialVehicleModel
    Inherits Configuration(Of TecDocCommercialVehicleModel)

    ''' <summary>
    ''' Getter and setter share one key; if only one side's number changes, a stored title would no
    ''' longer be read back here.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("TecDoc Model"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110848)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110848L, value)
        End Set
    End Property

    ''' <summary>
    ''' Each language maps to one description, and SortedList rejects a duplicate language key.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("TecDoc Model"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110849)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110849L, value)
        End Set
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Nadpis stránky"), System.ComponentModel.Category("TecDoc Model"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110850)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            ' The whole per-language list is passed on together with this property's own key,
            ' which is distinct from the other two in this class.
            SetValueLocalizedString(8110850L, value)
        End Set
    End Property
End Class
End Namespace
