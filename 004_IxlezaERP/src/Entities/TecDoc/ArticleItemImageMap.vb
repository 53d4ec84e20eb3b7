' Serializable box made of two X and two Y coordinates, kept as an article's image map.
Imports System.Runtime.Serialization

Namespace Entities.TecDoc
<DataContract()>
Public Class ArticleItemImageMap

    <DataMember()>
    Public Property CoordX1 As Integer

    <DataMember()>
    Public Property CoordX2 As Integer

    <DataMember()>
    Public Property CoordY1 As Integer

    <DataMember()>
    Public Property CoordY2 As Integer

    ''' <summary>
    ''' The parameter order is X1, X2, Y1, Y2, not corner pairs; passing (x1, y1, x2, y2) silently
    ''' swaps the axes.
    ''' </summary>
    Public Sub New(coordX1 As Integer, coordX2 As Integer, coordY1 As Integer, coordY2 As Integer)
        Me.CoordX1 = coordX1
        Me.CoordX2 = coordX2
        Me.CoordY1 = coordY1
        Me.CoordY2 = coordY2
    End Sub

End Class
End Namespace
