Namespace Core.Settings
''' <summary>
''' A report template in the local cache and the change date it had in the database when fetched.
''' </summary>
Public Class ReportDefinition
    Public ReadOnly Property ID As Integer
    Public ReadOnly Property TimeStamp As Date

    Public Sub New(ByVal ID As Integer, ByVal TimeStamp As Date)
        Me.ID = ID
        Me.TimeStamp = TimeStamp
    End Sub
End Class

''' <summary>
''' The cached report templates of one connection, one definition per report.
''' </summary>
Public Class ReportDefinitions
    Private ReadOnly iCol As New SortedList(Of Integer, ReportDefinition)

    Public ReadOnly Property Items As IList(Of ReportDefinition)
        Get
            Return iCol.Values
        End Get
    End Property

    Public Sub Add(ByVal Definition As ReportDefinition)
        iCol(Definition.ID) = Definition
    End Sub

    Public Sub Delete(ByVal IDReport As Integer)
        iCol.Remove(IDReport)
    End Sub

    Public Function Contains(ByVal IDReport As Integer) As Boolean
        Return iCol.ContainsKey(IDReport)
    End Function

    Public Function ItembyIDReport(ByVal IDReport As Integer) As ReportDefinition
        Return iCol(IDReport)
    End Function
End Class
End Namespace
