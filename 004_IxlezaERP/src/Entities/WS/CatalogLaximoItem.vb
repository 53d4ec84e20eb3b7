' Wire-contract form of a catalog item that holds only its OE string, filled from its Entities
' counterpart.
Imports System.Runtime.Serialization

Namespace Entities.WS

    <DataContract(Name:="CatalogLaximoItem")>
    Public Class CatalogLaximoItem

        <DataMember()> Public Property OE() As String

        Sub New()

        End Sub

        Sub New(ByVal catalogLaximoItem As Entities.CatalogLaximoItem)
            ' A Nothing source yields an item whose OE stays Nothing.
            If Not catalogLaximoItem Is Nothing Then
                Me.OE = catalogLaximoItem.OE
            End If
        End Sub

    End Class

End Namespace
