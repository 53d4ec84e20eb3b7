' Wire form of an ID with the key it is sorted by and an optional code; it can be built from a key
' and an ID or copied from the entity version.
Imports System.Runtime.Serialization

Namespace Entities.WS

    <DataContract(Name:="SortedID")>
    Public Class SortedID

        <DataMember()> Public Property SortKey As String
        <DataMember()> Public Property ID As Integer
        <DataMember()> Public Property Code As String

        Sub New()

        End Sub

        ''' <summary>
        ''' Code stays Nothing with this overload.
        ''' </summary>
        Sub New(sortKey As String, id As Integer)
            Me.SortKey = sortKey
            Me.ID = id
        End Sub
        Sub New(sortedID As Entities.SortedID)
            If Not sortedID Is Nothing Then
                Me.SortKey = sortedID.SortKey
                Me.ID = sortedID.ID
                Me.Code = sortedID.Code
            End If
        End Sub

    End Class

End Namespace
