' Carries vehicle search results: Vehicles holds a Source, the manufacturer context and a list of
' VehicleItem, and each VehicleItem holds a list of VehicleVariantItem whose Attributes dictionary
' maps names to values. Under the DataContract attribute, Items is the only property marked
' DataMember, so a data-contract serializer writes Items and skips the other Vehicles properties.
Imports System.Runtime.Serialization

Namespace Entities.Levam

    <DataContract>
    Public Class Vehicles

#Region "Members"

        Public Property ManufacturerID As Integer
        Public Property Manufacturer As String
        Public Property Model As String

        <DataMember>
        Public Property Items As List(Of VehicleItem)
        Public Property Source As Sources


        Public Enum Sources

            Model
            VIN

        End Enum

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Items is created empty so results can be added right after construction; the arguments
        ''' come in the order source, manufacturer, manufacturerID, model, which differs from the
        ''' property order.
        ''' </summary>
        Public Sub New(ByVal source As Sources, ByVal manufacturer As String, ByVal manufacturerID As Integer, ByVal model As String)

            Me.Manufacturer = manufacturer
            Me.ManufacturerID = manufacturerID
            Me.Model = model
            Items = New List(Of VehicleItem)
            Me.Source = source

        End Sub

#End Region

    End Class

    ''' <summary>
    ''' No property here carries DataMember, so a data-contract serializer writes none of them
    ''' despite the DataContract attribute.
    ''' </summary>
    <DataContract>
    Public Class VehicleItem

#Region "Members"

        Public Property ID As Integer
        Public Property Catalog As String
        Public Property Manufacturer As String
        Public Property Model As String
        Public Property VIN As String
        Public Property SSD As String

        ''' <summary>
        ''' Liste dynamique des variants du véhicule
        ''' ==> Nom du variant => Valeur
        ''' </summary>
        Public Property Variants As List(Of VehicleVariantItem)

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves VIN as Nothing; the seven-argument overload below differs only by taking vin
        ''' after model.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal catalog As String, ByVal manufacturer As String, ByVal model As String, ByVal variants As List(Of VehicleVariantItem), ByVal ssd As String)

            Me.ID = id
            Me.Catalog = catalog
            Me.Manufacturer = manufacturer
            Me.Model = model
            Me.Variants = variants
            Me.SSD = ssd

        End Sub

        Public Sub New(ByVal id As Integer, ByVal catalog As String, ByVal manufacturer As String, ByVal model As String, ByVal vin As String, ByVal variants As List(Of VehicleVariantItem), ByVal ssd As String)

            Me.ID = id
            Me.Catalog = catalog
            Me.Manufacturer = manufacturer
            Me.Model = model
            Me.VIN = vin
            Me.Variants = variants
            Me.SSD = ssd

        End Sub

#End Region

    End Class

    <DataContract>
    Public Class VehicleVariantItem

#Region "Members"

        Public Property Attributes As Dictionary(Of String, String)

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Keeps the given dictionary by reference, so a Nothing argument leaves Attributes as
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByVal attributes As Dictionary(Of String, String))

            Me.Attributes = attributes

        End Sub

#End Region

    End Class

End Namespace
