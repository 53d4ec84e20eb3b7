Namespace Core.Settings
''' <summary>
''' The cached report templates of one connection, one definition per report.
''' </summary>
Public Class ReportDefinitions
    ''' <summary>
    ''' Keyed by report ID, so Items comes out in ascending ID order and each ID holds at most one
    ''' definition.
    ''' </summary>
    Private ReadOnly iCol As New SortedList(Of Integer, ReportDefinition)

    Public ReadOnly Property Items As IList(Of ReportDefinition)
        Get
            Return iCol.Values
        End Get
    End Property

    Public Sub Add(ByVal Definition As ReportDefinition)
        ' Assigning through the indexer replaces a cached definition with the same ID instead of
        ' throwing.
        iCol(Definition.ID) = Definition
    End Sub

    Public Sub Delete(ByVal IDReport As Integer)
        iCol.Remove(IDReport)
    End Sub

    Public Function Contains(ByVal IDReport As Integer) As Boolean
        Return iCol.ContainsKey(IDReport)
    End Function

    Public Function ItembyIDReport(ByVal IDReport As Integer) As ReportDefinition
        ' Throws KeyNotFoundException for an unknown ID, so callers check Contains first.
        Return iCol(IDReport)
    End Function
End Class
End Namespace
