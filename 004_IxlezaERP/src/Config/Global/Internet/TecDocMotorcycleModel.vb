' Provides per-language page texts for the TecDoc model page of motorcycles, reached from
' TecDocMotorcycle.Model via Configuration(Of T).Inherit. The title, description and content title
' are each read and written through the inherited localized-string accessors under their own fixed
' numeric key. The attributes place them in one property-grid category with the localized string
' editor and converter.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocMotorcycleModel
    Inherits Configuration(Of TecDocMotorcycleModel)

    ''' <summary>
    ''' Getter and setter share a key; changing only one side would separate what is written from
    ''' what is read.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("TecDoc Model"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110866)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110866L, value)
        End Set
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("TecDoc Model"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110867)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            ' The whole language-to-text list is passed with this property's key in a single call.
            SetValueLocalizedString(8110867L, value)
        End Set
    End Property

    ''' <summary>
    ''' The heading has its own key, apart from those of Title and Description.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Nadpis stránky"), System.ComponentModel.Category("TecDoc Model"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110868)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110868L, value)
        End Set
    End Property
End Class
End Namespace
