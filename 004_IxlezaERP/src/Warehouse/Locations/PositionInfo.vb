' Result record for Position lookups, holding the position ID, its type taken from the Expedition
' column, and the pattern-built display name. ID -1 marks not found.
Imports Ixleza.ElvaLia

Namespace Warehouse.Locations

    Public Class PositionInfo
        Public Property ID As Integer = -1
        Public Property PositionType As PositionType = Ixleza.ERP.Warehouse.Locations.PositionType.Regular
        Public Property Name As String = ""

        Public Sub New(ID As Integer, PositionType As PositionType, Name As String)
            Me.ID = ID
            Me.PositionType = PositionType
            Me.Name = Name
        End Sub

    End Class

End Namespace
