' Groups the per-page configuration sections of the internet configuration under one Page node, so
' each page type (home, product detail, basket, order steps and so on) is reached as a read-only
' property of Page. Each getter hands this Page instance to the section type's Inherit and returns
' the result, so the section is resolved against whichever Page object is read. No section object
' is stored in a field here. The class derives from Config.Configuration closed over itself, and
' the System.ComponentModel attributes on every member supply the label and group shown by editors
' that read them.
Namespace Config.Global.Internet


  ''' <summary>
  ''' Konfigurace jednotlivých stránek
  ''' </summary>
  <System.ComponentModel.Browsable(True)>
  <ConfigurableByBranch>
  Public Class Page
    Inherits Config.Configuration(Of Page)

    ''' <summary>
    ''' Every section property here carries the same stack of attributes. Browsable(True) lets
    ''' property grids list it, the Czech DisplayName is its label, and the English Category is
    ''' different for each of the thirteen properties in this class, so each section lands in its
    ''' own group. ExpandableClassConverter is named so the section is treated as an expandable
    ''' object rather than a single value. Keep this stack when adding a section.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Hlavní stránka")>
    <System.ComponentModel.Category("Home")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Home As Home
      Get
        ' There is no setter and no backing field, so every read calls Inherit again with Me. The
        ' property and its type share the name Home, and the call is made on the type name, as
        ' Search.vb does with SearchProducts.Inherit where the names differ.
        Return Home.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Detail produktu")>
    <System.ComponentModel.Category("Product detail")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property ProductDetail As ProductDetail
      Get
        ' This ProductDetail section is separate from the ProductDetail property in Search.vb,
        ' which returns SearchProductDetail. The two share a property name but are different types
        ' under different categories.
        Return ProductDetail.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Články")>
    <System.ComponentModel.Category("Article")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Article As Article
      Get
        Return Article.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Registrační stránka")>
    <System.ComponentModel.Category("Registration")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Registration As Registration
      Get
        Return Registration.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Přihlášovací stránka")>
    <System.ComponentModel.Category("Login")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Login As Login
      Get
        Return Login.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Kontaktní stránka")>
    <System.ComponentModel.Category("Contact")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Contact As Contact
      Get
        Return Contact.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Chybová stránka")>
    <System.ComponentModel.Category("Error Page")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property ErrorPage As ErrorPage
      Get
        Return ErrorPage.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Nástěnka")>
    <System.ComponentModel.Category("Dashboard")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Dashboard As Dashboard
      Get
        Return Dashboard.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Informační stránky")>
    <System.ComponentModel.Category("Information")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Information As Information
      Get
        Return Information.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Košík")>
    <System.ComponentModel.Category("Basket")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Basket As Basket
      Get
        Return Basket.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Objednávka")>
    <System.ComponentModel.Category("Order")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Order As Order
      Get
        Return Order.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Rekapitulace objednávky")>
    <System.ComponentModel.Category("Order Recapitulation")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property OrderRecapitulation As OrderRecapitulation
      Get
        Return OrderRecapitulation.Inherit(Me)
      End Get
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Děkovací stránka")>
    <System.ComponentModel.Category("Order Send")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property OrderSend As OrderSend
      Get
        ' To add a section, declare a type deriving from Config.Configuration of itself and add a
        ' read-only property like this one that returns that type's Inherit(Me). Nothing else in
        ' this class has to change.
        Return OrderSend.Inherit(Me)
      End Get
    End Property

  End Class

End Namespace
