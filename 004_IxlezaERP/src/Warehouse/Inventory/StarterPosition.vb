' Holds a position's ID and name with its check state: when it was last checked and whether its
' quantity was flagged wrong. ToString returns Name for display.
Imports Ixleza.ElvaLia

Namespace Warehouse.Inventory

    Public Class StarterPosition
        Public Property ID As Integer = -1
        Public Property Name As String = ""
        Public Property LastTimeChecked As DateTime = DateTime.MinValue
        Public Property WrongQuantityOnLocation As Boolean = False

        Public Overrides Function ToString() As String
            Return Name
        End Function

        Public Sub New(ID As Integer, Name As String)
            Me.ID = ID
            Me.Name = Name
        End Sub

    End Class

End Namespace
