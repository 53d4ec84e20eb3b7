' Holds two per-language page texts for the ACI Embedded category. Each is read and written
' through the inherited localized-string accessors under its own fixed numeric key. A property
' grid shows both through the localized string editor and converter.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class ACIEmbedded
    Inherits Configuration(Of ACIEmbedded)

    ''' <summary>
    ''' The getter and setter must keep the same key, or a text written here would not be the one
    ''' read back.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Titulek stránky"), System.ComponentModel.Category("ACI Embedded"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110781)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110781L, value)
        End Set
    End Property

    ''' <summary>
    ''' Description uses a key distinct from Title's, so the two texts are stored under separate
    ''' entries.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Popis stránky"), System.ComponentModel.Category("ACI Embedded"), System.ComponentModel.Description(""), CustomEditor(CustomEditors.LocalizedStringEditor), CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of NSCore.Culture.Languages, String)
        Get
            Return GetValueLocalizedString(8110780)
        End Get
        Set(value As SortedList(Of NSCore.Culture.Languages, String))
            SetValueLocalizedString(8110780L, value)
        End Set
    End Property
End Class
End Namespace
