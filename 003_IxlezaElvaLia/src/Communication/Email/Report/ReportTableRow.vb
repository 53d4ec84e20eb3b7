' Holds one row's cells and its background color; AddCell creates each cell and converts line
' breaks in its content to <br /> tags.
Imports System.Drawing

Namespace Communication.Email.Report
    Public Class ReportTableRow
        Public Property Cells As List(Of ReportTableCell) = New List(Of ReportTableCell)
        Public Property BackColor As Color = Color.White

        Public Function AddCell(ByVal Content As String) As ReportTableCell
            Return Me.AddCell(0, Content)
        End Function

        Public Function AddCell(ByVal ColSpan As Integer, ByVal Content As String) As ReportTableCell
            Dim tc As New ReportTableCell
            ' Only the vbNewLine (CR+LF) sequence is converted; a lone LF stays in the text.
            tc.Content = Content.Replace(vbNewLine, "<br />")
            tc.Span = ColSpan
            Me.Cells.Add(tc)
            Return tc
        End Function

    End Class


End Namespace
