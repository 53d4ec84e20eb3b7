' Builds the root of the per-branch SEO settings tree shown in the property editor. SeoModul
' stores no values itself; each read-only property returns a section through Configuration(Of
' T).Inherit(Me). TecDoc repeats the same pattern one level down for its reverse tree and
' vehicle-type sections, so settings are reached by walking from SeoModul through TecDoc to the
' leaf section.
Imports System.ComponentModel

Namespace Config.Global.Internet

    ''' <summary>
    ''' No getter keeps its result in a field, so each read calls Inherit again and returns whatever
    ''' Inherit yields for this instance at that moment.
    ''' </summary>
    <ConfigurableByBranch>
    <Browsable(True)>
    Public Class SeoModul
        Inherits Configuration(Of SeoModul)

        'Tags
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení globálních tagů")>
        <Category("Global Tags")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Tags As Tags
            Get
                ' Tags is the only section here without PREMIUM in its display name. That text is
                ' shown to the user and has no effect in this code.
                Return Configuration(Of Tags).Inherit(Me)
            End Get
        End Property

        'Page
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení jednotlivých stránek - PREMIUM")>
        <Category("Page")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Page As Page
            Get
                ' Page, like every other section here, has no setter. The section is changed
                ' through its own properties, not replaced.
                Return Configuration(Of Page).Inherit(Me)
            End Get
        End Property

        'TecDoc
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení TecDoc stránek - PREMIUM")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecDoc As TecDoc
            Get
                Return Configuration(Of TecDoc).Inherit(Me)
            End Get
        End Property

        'ACI Embedded
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení ACI Embedded stránek - PREMIUM")>
        <Category("ACI Embedded")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ACIEmbedded As ACIEmbedded
            Get
                Return Configuration(Of ACIEmbedded).Inherit(Me)
            End Get
        End Property

        'Universal Parts
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení stránek univerzálního katalogu - PREMIUM")>
        <Category("Universal Parts")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property UniversalParts As UniversalParts
            Get
                Return Configuration(Of UniversalParts).Inherit(Me)
            End Get
        End Property

        'Search
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení stránek při vyhledávání - PREMIUM")>
        <Category("Search")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Search As Search
            Get
                ' The type Search is bound by name lookup in this namespace. Moving or renaming
                ' that type changes what this getter returns.
                Return Configuration(Of Search).Inherit(Me)
            End Get
        End Property

        'Action
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení stránek akcí - PREMIUM")>
        <Category("Action")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Action As Action
            Get
                Return Configuration(Of Action).Inherit(Me)
            End Get
        End Property

        'Blog
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení blogu - PREMIUM")>
        <Category("Blog")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Blog As Blog
            Get
                Return Configuration(Of Blog).Inherit(Me)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Groups TecDoc settings into a reverse-tree section and three vehicle-type sections. Each is
    ''' fetched with Inherit(Me) on this TecDoc instance, so they sit under TecDoc rather than
    ''' directly under SeoModul.
    ''' </summary>
    <ConfigurableByBranch>
    <Browsable(True)>
    Public Class TecDoc
        Inherits Configuration(Of TecDoc)

        'ReverseTree
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení reverzního stromu - PREMIUM")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ReverseTree As ReverseTree
            Get
                Return Configuration(Of ReverseTree).Inherit(Me)
            End Get
        End Property

        'TecDocPersonalVehicle
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení osobních automobilů - PREMIUM")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecDocPersonalVehicle As TecDocPersonalVehicle
            Get
                ' Personal, commercial and motorcycle vehicles each get their own section type and
                ' their own getter. Supporting another vehicle type means adding another class and
                ' another getter like this one.
                Return Configuration(Of TecDocPersonalVehicle).Inherit(Me)
            End Get
        End Property

        'TecDocCommercialVehicle
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení nákladních automobilů - PREMIUM")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecDocCommercialVehicle As TecDocCommercialVehicle
            Get
                Return Configuration(Of TecDocCommercialVehicle).Inherit(Me)
            End Get
        End Property

        'TecDocMotorcycle
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Nastavení motocyklu - PREMIUM")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property TecDocMotorcycle As TecDocMotorcycle
            Get
                Return Configuration(Of TecDocMotorcycle).Inherit(Me)
            End Get
        End Property

    End Class

End Namespace
