' Serializable snapshot of a catalog item with names, description, images, attributes and OE
' numbers, built from the Entities version. The copy constructor converts attributes and OE
' numbers element by element through the WS types' own copy constructors, so those nested items in
' the result are WS classes.
Imports System.Runtime.Serialization

Namespace Entities.WS

<DataContract(Name:="CatalogSystemItem")>
Public Class CatalogSystemItem


    <DataMember()> Public Property Name() As String
    <DataMember()> Public Property Manufacturer() As String
    <DataMember()> Public Property ShortDescription() As String

    <DataMember()> Public Property OE() As String
    ''' <summary>
    ''' The collections start as empty lists, so a default-constructed item holds empty lists rather
    ''' than Nothing.
    ''' </summary>
    <DataMember()> Public Property Images() As New List(Of ProductImage)
    <DataMember()> Public Property Attributes() As New List(Of ProductAttribute)
    <DataMember()> Public Property OENumbers() As New List(Of ProductOENumber)
    <DataMember()> Public Property InlineAttributes() As String


    Sub New()

    End Sub

    ''' <summary>
    ''' There is no Nothing check here, so the argument and its Attributes and OENumbers lists must
    ''' all be set or the assignments and queries throw; OE and InlineAttributes are not assigned
    ''' and stay Nothing.
    ''' </summary>
    Sub New(ByVal catalogSystemItem As Entities.CatalogSystemItem)
        Me.Name = catalogSystemItem.Name
        Me.Manufacturer = catalogSystemItem.Manufacturer
        Me.ShortDescription = catalogSystemItem.ShortDescription
        Me.Images = catalogSystemItem.Images

        Me.Attributes = (From x As Entities.ProductAttribute In catalogSystemItem.Attributes
                        Select New ProductAttribute(x)).ToList

        Me.OENumbers = (From x As Entities.ProductOENumber In catalogSystemItem.OENumbers
                       Select New ProductOENumber(x)).ToList
    End Sub

End Class

End Namespace
