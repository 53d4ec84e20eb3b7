' Groups the six page settings for personal vehicles under one node that the property grid can
' expand: manufacturer, model, engine, construction group, products and product detail. It stores
' nothing: each read-only property calls Inherit on Configuration of the child's type with this
' object and returns the result. The children's numbers run consecutively in property order, three
' per child, from 8110601 in TecDocManufacturer to 8110618 in TecDocProductDetail.
Imports System.ComponentModel
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

    ''' <summary>
    ''' TecDocCommercialVehicle repeats this structure with its own child types, and ReverseTree has
    ''' the same children except ProductDetail.
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class TecDocPersonalVehicle
        Inherits Configuration(Of TecDocPersonalVehicle)

        ''' <summary>
        ''' výrobce
        ''' </summary>
        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Výběr výrobce")>
        <Category("TecDoc")>
        <Description("")>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        Public ReadOnly Property Manufacturer() As TecDocManufacturer
            Get
                ' Without a setter, the grid can only expand the child and edit its localized
                ' texts, not replace it, and Inherit is called on every read.
                Return Configuration(Of TecDocManufacturer).Inherit(Me)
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
        Public ReadOnly Property Model() As TecDocModel
            Get
                Return Configuration(Of TecDocModel).Inherit(Me)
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
        Public ReadOnly Property Engine() As TecDocEngine
            Get
                Return Configuration(Of TecDocEngine).Inherit(Me)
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
        Public ReadOnly Property ConstructionGroup() As TecDocConstructionGroup
            Get
                ' Unlike TecDocCommercialVehicle, this class files every child under the single
                ' category "TecDoc".
                Return Configuration(Of TecDocConstructionGroup).Inherit(Me)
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
        Public ReadOnly Property Products() As TecDocProducts
            Get
                Return Configuration(Of TecDocProducts).Inherit(Me)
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
        Public ReadOnly Property ProductDetail() As TecDocProductDetail
            Get
                ' ProductDetail returns TecDocProductDetail, the class that uses 8110616 to
                ' 8110618.
                Return Configuration(Of TecDocProductDetail).Inherit(Me)
            End Get
        End Property
    End Class

End Namespace
