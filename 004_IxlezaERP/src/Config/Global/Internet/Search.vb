' Holds the page texts for search results. Search exposes two sections, SearchProducts and
' SearchProductDetail, each obtained by calling the section type's Inherit with the Search
' instance. Each section keeps a title, a description and a content heading as a SortedList of
' Languages to String. These are read and written through GetValueLocalizedString and
' SetValueLocalizedString with a number fixed per property. The Imports brings in Languages, the
' key type of those lists.
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

  <System.ComponentModel.Browsable(True)>
  <ConfigurableByBranch>
  Public Class Search
    Inherits Config.Configuration(Of Search)

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Produkty")>
    <System.ComponentModel.Category("Search products")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Products As SearchProducts
      Get
        ' Unlike Page.vb, the property name (Products) differs from the returned type, so the call
        ' plainly goes through the type name SearchProducts. Nothing is cached, so each read calls
        ' Inherit again.
        Return SearchProducts.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Detail produktu")>
    <System.ComponentModel.Category("Search product detail")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property ProductDetail As SearchProductDetail
      Get
        Return SearchProductDetail.Inherit(Me)
      End Get
    End Property

  End Class

  ''' <summary>
  ''' SearchProductDetail is declared before SearchProducts, but source order has no bearing on
  ''' storage. Each property is tied to its value only by the number it passes: this class uses
  ''' 8110598 to 8110600, while SearchProducts uses 8110595 to 8110597.
  ''' </summary>
  <System.ComponentModel.Browsable(True)>
  <ConfigurableByBranch>
  Public Class SearchProductDetail
    Inherits Config.Configuration(Of SearchProductDetail)

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Titulek stránky")>
    <System.ComponentModel.Category("Search product detail")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of Languages, String)
      Get
        ' The getter and setter pass the same number, 8110598: the getter as an Integer literal,
        ' the setter with the L suffix as a Long. If the digits ever differ, a value written
        ' through Title would not come back on the next read.
        Return Me.GetValueLocalizedString(8110598)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        ' The list is handed over as received. There is no check here for Nothing, an empty list
        ' or missing languages; any such handling is up to SetValueLocalizedString.
        Me.SetValueLocalizedString(8110598L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Popis stránky")>
    <System.ComponentModel.Category("Search product detail")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110599)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110599L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Nadpis stránky")>
    <System.ComponentModel.Category("Search product detail")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110600)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110600L, objvalue)
      End Set
    End Property

  End Class

  <System.ComponentModel.Browsable(True)>
  <ConfigurableByBranch>
  Public Class SearchProducts
    Inherits Config.Configuration(Of SearchProducts)

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Titulek stránky")>
    <System.ComponentModel.Category("Search products")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Title As SortedList(Of Languages, String)
      Get
        ' Title here (8110595) and Title in SearchProductDetail (8110598) have the same name and
        ' label but different numbers, so they hold separate values.
        Return Me.GetValueLocalizedString(8110595)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110595L, objvalue)
      End Set
    End Property


    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Popis stránky")>
    <System.ComponentModel.Category("Search products")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Description As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110596)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110596L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Nadpis stránky")>
    <System.ComponentModel.Category("Search products")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ContentTitle As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110597)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110597L, objvalue)
      End Set
    End Property

  End Class

End Namespace
