' Describes one cell's content and styling; the defaults give a single-column, normal-weight,
' 12-pixel cell with black text on white.
Imports System.Drawing

Namespace Communication.Email.Report
    Public Class ReportTableCell
        Public Property Span As Integer = 0

        Public Property Content As String = ""

        Public Property Bold As Boolean = False

        Public Property TextAlign As TextAlign

        Public Property BackColor As Color = Color.White

        Public Property ForeColor As Color = Color.Black

        Public Property FontSize As Integer = 12
    End Class

End Namespace
