' Collects the five reverse page settings under one node whose children the property grid can
' expand: manufacturer, model, engine, construction group and products. The class holds no state:
' each read-only property calls the shared Inherit of Configuration for the child's own type,
' passes this ReverseTree and returns the result. The properties are declared in the same order as
' the numbers their children use, from 8110928 in ReverseTecDocManufacturer to 8110942 in
' ReverseTecDocProducts.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

    ''' <summary>
    ''' Unlike TecDocPersonalVehicle, this class has no ProductDetail child, so only five pages hang
    ''' from this node.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class ReverseTree
        Inherits Configuration(Of ReverseTree)

        ''' <summary>
        ''' výrobce
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Výběr výrobce")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Manufacturer() As ReverseTecDocManufacturer
            Get
                ' With no setter, the grid cannot replace the child object, so edits go to its
                ' Title, Description and ContentTitle. Inherit runs again on every read.
                Return Configuration(Of ReverseTecDocManufacturer).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Model
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Výběr modelu")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Model() As ReverseTecDocModel
            Get
                Return Configuration(Of ReverseTecDocModel).Inherit(Me)
            End Get
        End Property

        ''' <summary>
        ''' Engine
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Výběr motoru")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Engine() As ReverseTecDocEngine
            Get
                Return Configuration(Of ReverseTecDocEngine).Inherit(Me)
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
        Public ReadOnly Property ConstructionGroup() As ReverseTecDocConstructionGroup
            Get
                ' All five children carry the plain "TecDoc" category, so a categorized grid lists
                ' them together.
                Return Configuration(Of ReverseTecDocConstructionGroup).Inherit(Me)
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
        Public ReadOnly Property Products() As ReverseTecDocProducts
            Get
                Return Configuration(Of ReverseTecDocProducts).Inherit(Me)
            End Get
        End Property

    End Class


End Namespace
