' Stores the title, description and content heading of the UniversalParts home page, one string
' per language each. All three go through the base class's localized-string getter and setter,
' keyed by a number per property.
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

  <System.ComponentModel.Browsable(True)>
  <ConfigurableByBranch>
  Public Class UniversalPartsHome
    Inherits Config.Configuration(Of UniversalPartsHome)

    ''' <summary>
    ''' Numbers 8110678 to 8110680 belong to this class. The UniversalParts product detail and
    ''' construction group classes use other runs, so equal property names across these classes do
    ''' not share values.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Titulek stránky")>
    <System.ComponentModel.Category("UniversalParts home")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110678)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110678L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Popis stránky")>
    <System.ComponentModel.Category("UniversalParts home")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110679)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110679L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Nadpis stránky")>
    <System.ComponentModel.Category("UniversalParts home")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110680)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        ' Like every setter here, this passes the incoming list unchanged. How Nothing or missing
        ' languages are handled rests with SetValueLocalizedString.
        Me.SetValueLocalizedString(8110680L, objvalue)
      End Set
    End Property

  End Class

End Namespace
