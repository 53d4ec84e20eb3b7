' Stand-in for the Crystal Reports runtime (not the vendor's code): the print settings of a report.
Namespace CrystalDecisions.CrystalReports.Engine
    Public Class PrintOptions
        Public Property NoPrinter As Boolean
        Public Property PrinterName As String = ""
        Public Property PaperSize As CrystalDecisions.Shared.PaperSize
        Public Property PaperSource As CrystalDecisions.Shared.PaperSource
        Public Property PrinterDuplex As CrystalDecisions.Shared.PrinterDuplex
        Public ReadOnly Property PageMargins As CrystalDecisions.Shared.PageMargins

        Public Sub ApplyPageMargins(ByVal margins As CrystalDecisions.Shared.PageMargins)
            _PageMargins = margins
        End Sub
    End Class
End Namespace
