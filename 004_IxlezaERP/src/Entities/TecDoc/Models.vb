' A data-contract list of ModelItem entries, each with a production date range. It also derives,
' without serializing it, the earliest production year across all entries.
Imports System
Imports System.Runtime.Serialization

Namespace Entities.TecDoc

<DataContract>
Public Class Models

    <DataMember> Public Property Items As List(Of ModelItem)

    ''' <summary>
    ''' The year starts at the current year, drops to the smallest ManufacturedFrom.Year, and has a
    ''' floor of 1900. Entries from 1987 and 2003 give 1987. An empty list gives the current year.
    ''' Items must not be Nothing, because the loop reads it directly.
    ''' </summary>
    Public ReadOnly Property LowestManufacturedYear As Integer
        Get
            Dim year = DateTime.Now.Year
            For Each item In Items
                If year > item.ManufacturedFrom.Year Then
                    year = item.ManufacturedFrom.Year
                End If
            Next
            ' A default Date has year 1, so an entry without a real start date would otherwise
            ' give year 1 instead of 1900.
            If year < 1900 Then year = 1900
            Return year
        End Get
    End Property

    Public Sub New()
        Me.Items = New List(Of ModelItem)
    End Sub

End Class

<DataContract>
Public Class ModelItem

    <DataMember> Public Property ID As Long
    <DataMember> Public Property Name As String
    <DataMember> Public Property ManufacturedFrom As Date
    <DataMember> Public Property ManufacturedTo As Date

    Public Sub New(ByVal id As Long, ByVal name As String, ByVal manufacturedFrom As Date, ByVal manufacturedTo As Date)
        Me.ID = id
        Me.Name = name
        Me.ManufacturedFrom = manufacturedFrom
        Me.ManufacturedTo = manufacturedTo
    End Sub

End Class

End Namespace
