' Name, value and unit of a product attribute in the web service contract, with an optional unit
' format mask; the catalog item contracts convert entity attributes into it one by one.
Imports System.Runtime.Serialization

Namespace Entities.WS

<DataContract(Name:="ProductAttribute")>
Public Class ProductAttribute


    <DataMember()> Public Property Name() As String
    <DataMember()> Public Property Value() As String
    <DataMember()> Public Property Unit() As String
    <DataMember()> Public Property UnitFormatMask() As String

    Sub New()

    End Sub

    ''' <summary>
    ''' UnitFormatMask is left Nothing here; only the copy constructor sets it.
    ''' </summary>
    Sub New(name As String, value As String, unit As String)
        Me.Name = name
        Me.Value = value
        Me.Unit = unit
    End Sub

    Sub New(ByVal productAttribute As Entities.ProductAttribute)
        If Not productAttribute Is Nothing Then
            Me.Name = productAttribute.Name
            Me.Value = productAttribute.Value
            Me.Unit = productAttribute.Unit
            Me.UnitFormatMask = productAttribute.UnitFormatMask
        End If
    End Sub

End Class

End Namespace
