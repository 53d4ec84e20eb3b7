' Defines serializable containers for vehicle-catalogue, search and action pages. The three
' vehicle page classes declare the same six sub-object properties, and SearchClass and Action
' reuse ProductDetail alongside their own. Nested objects are created at construction, either by
' As New initializers or, for SearchClass.Product, in the constructor, so none starts as Nothing.
Namespace Entities.Seo
    <Serializable()> Public Class TecDocPersonalVehiclePage

        Public Property Manufacturer() As New Manufacturer
        Public Property Model() As New Model
        Public Property Engine() As New Engine
        Public Property ConstructionGroup() As New ConstructionGroup
        Public Property Products() As New Products
        Public Property ProductDetail() As New ProductDetail

    End Class

    ''' <summary>
    ''' Same shape as TecDocPersonalVehiclePage, but it is a separate type, so a property added to
    ''' one is not added to the others.
    ''' </summary>
    <Serializable()> Public Class TecDocCommercialVehiclePage
        Public Property Manufacturer() As New Manufacturer
        Public Property Model() As New Model
        Public Property Engine() As New Engine
        Public Property ConstructionGroup() As New ConstructionGroup
        Public Property Products() As New Products
        Public Property ProductDetail() As New ProductDetail
    End Class

    <Serializable()> Public Class TecDocMotorCyclePage
        Public Property Manufacturer() As New Manufacturer
        Public Property Model() As New Model
        Public Property Engine() As New Engine
        Public Property ConstructionGroup() As New ConstructionGroup
        Public Property Products() As New Products
        Public Property ProductDetail() As New ProductDetail
    End Class

    <Serializable()> Public Class SearchClass
        Public Property ProductDetail() As New ProductDetail
        ''' <summary>
        ''' Singular name but typed Products; with no initializer, the constructor below creates it.
        ''' </summary>
        Public Property Product() As Products

        Public Sub New()
            Product = New Products()
        End Sub
    End Class

    ''' <summary>
    ''' The name Action is ambiguous with System.Action wherever both namespaces are imported, so
    ''' refer to it as Entities.Seo.Action there.
    ''' </summary>
    <Serializable()> Public Class Action
        Public Property ProductDetail() As New ProductDetail
        Public Property ActionDetail() As New ActionDetail

    End Class

End Namespace
