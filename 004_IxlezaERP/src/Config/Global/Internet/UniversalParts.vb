' Groups three child configurations for the universal parts pages: home, construction group and
' product detail. Each child is produced by Configuration(Of T).Inherit from this instance, and a
' property grid shows it as an expandable node.
Imports System.ComponentModel

Namespace Config.Global.Internet
<Browsable(True), ConfigurableByBranch()>
Public Class UniversalParts
    Inherits Configuration(Of UniversalParts)

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Hlavní stránka"), System.ComponentModel.Category("UniversalParts home"), System.ComponentModel.Description(""), CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Home As UniversalPartsHome
        Get
            Return Configuration(Of UniversalPartsHome).Inherit(Me)
        End Get
    End Property

    ''' <summary>
    ''' Its Category attribute names the product detail category, not a construction group one, so
    ''' the grid lists it beside ProductDetail.
    ''' </summary>
    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Kategorie produktů"), System.ComponentModel.Category("UniversalParts product detail"), System.ComponentModel.Description(""), CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property ConstructionGroup As UniversalPartsConstructionGroup
        Get
            Return Configuration(Of UniversalPartsConstructionGroup).Inherit(Me)
        End Get
    End Property

    <Browsable(True), ConfigurableByBranch, System.ComponentModel.DisplayName("Detail produktu"), System.ComponentModel.Category("UniversalParts product detail"), System.ComponentModel.Description(""), CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property ProductDetail As UniversalPartsProductDetail
        Get
            ' The type argument chooses the child class; as with the two above, Inherit is called
            ' on every read.
            Return Configuration(Of UniversalPartsProductDetail).Inherit(Me)
        End Get
    End Property

End Class
End Namespace
