' Groups the settings for each step of the motorcycle catalogue pages, from manufacturer selection
' through product detail. Each read-only property returns a child configuration built by
' Configuration(Of T).Inherit with this instance as its argument. The type argument alone decides
' which child class comes back. None of the properties has a setter, so the child's localized
' texts are edited on the returned object. ExpandableClassConverter lets a property grid show each
' child as an expandable node under the single category.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class TecDocMotorcycle
    Inherits Configuration(Of TecDocMotorcycle)

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Výběr výrobce"), System.ComponentModel.Category("TecDoc Motorcycle"), System.ComponentModel.Description(""), CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Manufacturer As TecDocMotorcycleManufacturer
        Get
            ' Inherit runs on every read of the property. The object returned is whatever it
            ' produces from this instance at that moment.
            Return Configuration(Of TecDocMotorcycleManufacturer).Inherit(Me)
        End Get
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Výběr modelu"), System.ComponentModel.Category("TecDoc Motorcycle"), System.ComponentModel.Description(""), CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Model As TecDocMotorcycleModel
        Get
            ' Only the type argument differs from the property above. A wrong type here would
            ' surface another page's texts under this heading.
            Return Configuration(Of TecDocMotorcycleModel).Inherit(Me)
        End Get
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Výběr motoru"), System.ComponentModel.Category("TecDoc Motorcycle"), System.ComponentModel.Description(""), CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Engine As TecDocMotorcycleEngine
        Get
            Return Configuration(Of TecDocMotorcycleEngine).Inherit(Me)
        End Get
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Konstrukční skupina"), System.ComponentModel.Category("TecDoc Motorcycle"), System.ComponentModel.Description(""), CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property ConstructionGroup As TecDocMotorcycleConstructionGroup
        Get
            Return Configuration(Of TecDocMotorcycleConstructionGroup).Inherit(Me)
        End Get
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Produkty"), System.ComponentModel.Category("TecDoc Motorcycle"), System.ComponentModel.Description(""), CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Products As TecDocMotorcycleProducts
        Get
            Return Configuration(Of TecDocMotorcycleProducts).Inherit(Me)
        End Get
    End Property

    ''' <summary>
    ''' Product detail is the last of the six steps, and like the others it is exposed only for
    ''' expanding, not for assignment.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Detail produktu"), System.ComponentModel.Category("TecDoc Motorcycle"), System.ComponentModel.Description(""), CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property ProductDetail As TecDocMotorcycleProductDetail
        Get
            Return Configuration(Of TecDocMotorcycleProductDetail).Inherit(Me)
        End Get
    End Property

End Class
End Namespace
