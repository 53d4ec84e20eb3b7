Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports CrystalDecisions.Shared

' Stand-in for the Crystal Reports runtime (not the vendor's code). The renderer is not rebuilt:
' Load only checks that the report file is there, the text export writes the record selection
' formulas of the report and its opened subreports (Windows-1250, one a line), and PrintToPrinter
' prints that text on the chosen printer.
Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Implements IDisposable

        Private ReadOnly iSubreports As New Dictionary(Of String, ReportDocument)

        Public ReadOnly Property IsLoaded As Boolean
        Public ReadOnly Property FileName As String = ""
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public Property RecordSelectionFormula As String = ""

        Public Sub Load(ByVal filename As String, ByVal openMethod As OpenReportMethod)
            If Not File.Exists(filename) Then Throw New FileNotFoundException("Report file not found.", filename)
            _FileName = filename
            _IsLoaded = True
        End Sub

        Public Function OpenSubreport(ByVal subreportName As String) As ReportDocument
            If Not iSubreports.ContainsKey(subreportName) Then iSubreports.Add(subreportName, New ReportDocument With {._FileName = subreportName, ._IsLoaded = True})
            Return iSubreports(subreportName)
        End Function

        ''' <summary>
        ''' Empty here, whereas Crystal Reports discards the saved data so that the next export or
        ''' print queries the database again.
        ''' </summary>
        Public Sub Refresh()
        End Sub

        Public Function ExportToStream(ByVal formatType As ExportFormatType) As Stream
            Dim lines As New List(Of String) From {RecordSelectionFormula}
            For Each subreport In iSubreports.Values
                lines.Add(subreport.RecordSelectionFormula)
            Next
            Return New MemoryStream(System.Text.Encoding.GetEncoding(1250).GetBytes(String.Join(vbCrLf, lines)))
        End Function

        ''' <summary>
        ''' startPageN and endPageN are ignored, and all the text is drawn on one page. Crystal
        ''' Reports prints only that range, with 0 and 0 meaning every page.
        ''' </summary>
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            Dim content As String = New StreamReader(ExportToStream(ExportFormatType.Text), System.Text.Encoding.GetEncoding(1250)).ReadToEnd
            Using doc As New PrintDocument
                doc.DocumentName = Path.GetFileName(FileName)
                If PrintOptions.PrinterName <> "" Then doc.PrinterSettings.PrinterName = PrintOptions.PrinterName
                doc.PrinterSettings.Copies = CShort(nCopies)
                doc.PrinterSettings.Collate = collated
                AddHandler doc.PrintPage, Sub(sender, e) e.Graphics.DrawString(content, SystemFonts.DefaultFont, Brushes.Black, e.MarginBounds)
                doc.Print()
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            iSubreports.Clear()
        End Sub
    End Class
End Namespace
