' Describes a system catalog product with name, manufacturer, description and OE strings plus four
' child lists for images, attributes, OE numbers and car applications. Both constructors create
' all four lists empty, so callers can append items without null checks. InlineAttributes is a
' separate plain string that runs alongside the Attributes list.
Imports System.Collections.Generic

Namespace Entities
<Serializable>
Public Class CatalogSystemItem
    Public Property Name As [String]
    Public Property Manufacturer As [String]
    Public Property ShortDescription As [String]
    Public Property OE As [String]

    Public Property Images As List(Of ProductImage)
    Public Property Attributes As List(Of ProductAttribute)
    Public Property OENumbers As List(Of ProductOENumber)
    Public Property CarApplications As List(Of ProductCarApplication)

    ''' <summary>
    ''' No constructor assigns this, so it stays Nothing until a caller sets it.
    ''' </summary>
    Public Property InlineAttributes As String

    ''' <summary>
    ''' Leaves Name, Manufacturer, ShortDescription and OE as Nothing while still creating the
    ''' lists.
    ''' </summary>
    Sub New()
        Images = New List(Of ProductImage)
        Attributes = New List(Of ProductAttribute)
        OENumbers = New List(Of ProductOENumber)
        CarApplications = New List(Of ProductCarApplication)
    End Sub

    Sub New(name As [String], manufacturer As [String], shortDescription As String)
        Me.Name = name
        Me.Manufacturer = manufacturer
        Me.ShortDescription = shortDescription
        Images = New List(Of ProductImage)
        Attributes = New List(Of ProductAttribute)
        OENumbers = New List(Of ProductOENumber)
        CarApplications = New List(Of ProductCarApplication)
    End Sub
End Class
End Namespace
