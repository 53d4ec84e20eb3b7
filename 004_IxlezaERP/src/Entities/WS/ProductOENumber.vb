' Pairs an OE number with its manufacturer for the web service contract, copied from the Entities
' ProductOENumber.
Imports System.Runtime.Serialization

Namespace Entities.WS

<DataContract(Name:="ProductOENumber")>
Public Class ProductOENumber


    <DataMember()> Public Property OENumber() As String
    <DataMember()> Public Property Manufacturer() As String

    Sub New()

    End Sub

    ''' <summary>
    ''' There is no Nothing check, so a Nothing source throws.
    ''' </summary>
    Sub New(ByVal productOENumber As Entities.ProductOENumber)
        Me.OENumber = productOENumber.OENumber
        Me.Manufacturer = productOENumber.Manufacturer
    End Sub


End Class

End Namespace
