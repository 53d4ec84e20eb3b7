' Gathers six page settings for commercial vehicles as read-only children that the property grid
' can expand: manufacturer, model, engine, construction group, products and product detail. It
' matches TecDocPersonalVehicle member for member, with the same Czech labels, but each property
' returns a TecDocCommercialVehicle-prefixed type. Nothing is stored here: every getter calls
' Inherit on the Configuration base of its child type, passes this object and returns what comes
' back.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class TecDocCommercialVehicle
        Inherits Configuration(Of TecDocCommercialVehicle)

        ''' <summary>
        ''' výrobce
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Výběr výrobce")>
        <Category("TecDoc Commercial")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Manufacturer() As TecDocCommercialVehicleManufacturer
            Get
                ' The child type appears twice, as the generic argument of Configuration and as
                ' the return type, so change both together whenever the child class changes.
                Return Configuration(Of TecDocCommercialVehicleManufacturer).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Model
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Výběr modelu")>
        <Category("TecDoc Commercial")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Model() As TecDocCommercialVehicleModel
            Get
                Return Configuration(Of TecDocCommercialVehicleModel).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Engine
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Výběr motoru")>
        <Category("TecDoc Commercial")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Engine() As TecDocCommercialVehicleEngine
            Get
                ' Engine is the last of the three children filed under "TecDoc Commercial".
                Return Configuration(Of TecDocCommercialVehicleEngine).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Construction group
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Konstrukční skupina")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ConstructionGroup() As TecDocCommercialVehicleConstructionGroup
            Get
                ' From here on the category is "TecDoc", as in TecDocPersonalVehicle, so a
                ' categorized grid puts ConstructionGroup, Products and ProductDetail in a
                ' different group from the first three.
                Return Configuration(Of TecDocCommercialVehicleConstructionGroup).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Products
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Produkty")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Products() As TecDocCommercialVehicleProducts
            Get
                Return Configuration(Of TecDocCommercialVehicleProducts).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Product detail
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Detail produktu")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property ProductDetail() As TecDocCommercialVehicleProductDetail
            Get
                ' ProductDetail exists here and in TecDocPersonalVehicle but has no counterpart in
                ' ReverseTree.
                Return Configuration(Of TecDocCommercialVehicleProductDetail).Inherit(Me)
            End Get
        End Property

    End Class

End Namespace
