' Holds the title, description and content heading texts for the UniversalParts construction group
' page as lists keyed by language. Each is read and written through GetValueLocalizedString and
' SetValueLocalizedString with a fixed number, and the Imports provides the Languages key type.
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

  <System.ComponentModel.Browsable(True)>
  <ConfigurableByBranch>
  Public Class UniversalPartsConstructionGroup
    Inherits Config.Configuration(Of UniversalPartsConstructionGroup)

    ''' <summary>
    ''' All three properties share one Category, so they group together. They use 8110659, 8110660
    ''' and 8110661, which no other property in these files uses.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Titulek stránky")>
    <System.ComponentModel.Category("UniversalParts construction group")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110659)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110659L, objvalue)
      End Set
    End Property

    ''' <summary>
    ''' The attribute is written with its full System.ComponentModel name, so it stays distinct from
    ''' this class's own Description property, which is a per-language string list.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Popis stránky")>
    <System.ComponentModel.Category("UniversalParts construction group")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110660)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110660L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Nadpis stránky")>
    <System.ComponentModel.Category("UniversalParts construction group")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110661)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        ' The setter forwards the list with 8110661L, matching the getter's 8110661. Change both
        ' together, or a saved heading will not be read back.
        Me.SetValueLocalizedString(8110661L, objvalue)
      End Set
    End Property

  End Class

End Namespace
