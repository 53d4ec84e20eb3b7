' Uses data contract serialization, so only the properties marked with DataMember take part in it.
Imports System.Runtime.Serialization

Namespace Entities
<DataContract>
Public Class ProductsManufacturers
    ''' <summary>
    ''' The -1 initializer runs before the constructor body, which then overwrites ID with the id
    ''' argument.
    ''' </summary>
    <DataMember>
    Public Property ID As Integer = -1

    <DataMember>
    Public Property Name As String

    <DataMember>
    Public Property ProductsCount As Integer

    Public Sub New(id As Integer, name As String, productsCount As Integer)
        Me.ID = id
        Me.Name = name
        Me.ProductsCount = productsCount
    End Sub
End Class
End Namespace
