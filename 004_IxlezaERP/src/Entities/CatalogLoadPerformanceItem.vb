' Holds one timing entry: a name paired with an elapsed time in whole milliseconds.
Imports System.Runtime.Serialization

Namespace Entities
<DataContract()> _
Public Class CatalogLoadPerformanceItem

#Region "Propietats"

    Public Property Name As String

    Public Property ElapsedMilliseconds As Integer

#End Region

    ''' <summary>
    ''' Values are stored as given without checks, so a null name or negative time is kept.
    ''' </summary>
    Public Sub New(name As String, elapsedMilliseconds As Integer)
        Me.Name = name
        Me.ElapsedMilliseconds = elapsedMilliseconds
    End Sub

End Class
End Namespace
