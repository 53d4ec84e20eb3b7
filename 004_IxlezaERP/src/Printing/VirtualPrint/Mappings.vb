' Holds report Mapping objects in a sorted list, together with the date passed to the constructor.
' Every member builds the key as "K_" plus the report ID, so the Integer-based Add, Contains,
' Delete and indexer all address the same entries.
Namespace Printing.VirtualPrint
Public Class Mappings
    ''' <summary>
    ''' Keys are strings, so entries sort as text: "K_10" comes before "K_2".
    ''' </summary>
    Private iCol As Collections.Generic.SortedList(Of String, Mapping)
    Private iMappingsDate As Date
    ReadOnly Property MappingsDate As Date
        Get
            Return iMappingsDate
        End Get
    End Property
    ReadOnly Property Col As Collections.Generic.SortedList(Of String, Mapping)
        Get
            Return iCol
        End Get
    End Property
    Sub Add(ByVal PrinterMapping As Mapping)
        ' A duplicate report ID is ignored without notice, so the first mapping added for an ID is
        ' kept.
        If iCol.ContainsKey("K_" & PrinterMapping.IDReport) Then Exit Sub
        iCol.Add("K_" & PrinterMapping.IDReport, PrinterMapping)
    End Sub
    ReadOnly Property Count() As Integer
        Get
            Return iCol.Count
        End Get
    End Property
    Default ReadOnly Property ItembyIDReport(ByVal IDReport As Integer) As Mapping
        Get
            ' SortedList throws KeyNotFoundException for an unknown ID, so call Contains first
            ' when the ID may be absent.
            Return iCol("K_" & IDReport)
        End Get
    End Property
    Function Contains(ByVal IDReport As Integer) As Boolean
        Return iCol.ContainsKey("K_" & IDReport)
    End Function
    Sub Delete(ByVal IDReport As Integer)
        ' Removing an ID that is not present does nothing and does not throw.
        iCol.Remove("K_" & IDReport)
    End Sub
    ''' <summary>
    ''' Kolekce mapování
    ''' </summary>
    Sub New(ByVal _MappingDate As Date)
        iCol = New Collections.Generic.SortedList(Of String, Mapping)
        iCol = New Collections.Generic.SortedList(Of String, Mapping)
        iMappingsDate = _MappingDate
    End Sub
End Class
End Namespace
