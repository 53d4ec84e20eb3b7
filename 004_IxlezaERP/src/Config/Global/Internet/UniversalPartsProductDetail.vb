' Keeps the per-language title, description and content heading for the UniversalParts product
' detail page. They are stored through the base class's localized getter and setter under the
' numbers 8110665 to 8110667.
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

  <System.ComponentModel.Browsable(True)>
  <ConfigurableByBranch>
  Public Class UniversalPartsProductDetail
    Inherits Config.Configuration(Of UniversalPartsProductDetail)

    ''' <summary>
    ''' The Category here differs from "Product detail" on the ProductDetail section in Page.vb and
    ''' from "Search product detail" in Search.vb, so the three product detail settings appear as
    ''' separate groups. None of this class's numbers is used by SearchProductDetail.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Titulek stránky")>
    <System.ComponentModel.Category("UniversalParts product detail")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110665)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110665L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Popis stránky")>
    <System.ComponentModel.Category("UniversalParts product detail")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110666)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110666L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Nadpis stránky")>
    <System.ComponentModel.Category("UniversalParts product detail")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110667)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        ' The L suffix makes this a Long literal, while the getter's 8110667 is an Integer. Both
        ' denote the same value, so only the digits must be kept in step.
        Me.SetValueLocalizedString(8110667L, objvalue)
      End Set
    End Property

  End Class

End Namespace
