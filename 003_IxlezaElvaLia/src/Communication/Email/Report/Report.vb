' Builds a complete HTML e-mail body from ReportTable objects, whose ReportTableRow rows hold
' ReportTableCell cells. Callers set HeaderText and add tables with AddTable, then read
' HTMLContent. Each read rebuilds the page: a style block, a colored header bar with the header
' text and a logo, then each table in insertion order inside a gray wrapper. Cell content and
' header text are inserted as raw markup.
Imports System.Drawing

Namespace Communication.Email.Report
    Public Class Report
        Public Property Tables As List(Of ReportTable) = New List(Of ReportTable)
        ''' <summary>
        ''' Placed into the header bar as-is, so any markup in it is rendered as HTML.
        ''' </summary>
        Public Property HeaderText As String = ""

        Public Sub AddTable(ByVal t As ReportTable)
            Me.Tables.Add(t)
        End Sub


        ''' <summary>
        ''' Nothing is cached, so changes made to tables or cells after one read show up in the next
        ''' read.
        ''' </summary>
        Public ReadOnly Property HTMLContent As String
            Get
                Dim HTML As String = ""
                HTML = HTML & "<!DOCTYPE html>"
                HTML = HTML & "<html>"
                HTML = HTML & "<head>"
                HTML = HTML & "    <title></title>"
                HTML = HTML & vbTab & "<meta charset=""utf-8"" />"
                HTML = HTML & "    <style type=""text/css"">"
                HTML = HTML & vbTab & "body { " & vbNewLine
                HTML = HTML & vbTab & vbTab & "font-family: Arial, Helvetica, sans-serif; " & vbNewLine
                HTML = HTML & vbTab & vbTab & "color: black; " & vbNewLine
                HTML = HTML & vbTab & vbTab & "font-size: 12px; " & vbNewLine
                HTML = HTML & vbTab & vbTab & "line-height: 17px; " & vbNewLine
                HTML = HTML & vbTab & vbTab & "padding: 0px; " & vbNewLine
                HTML = HTML & vbTab & vbTab & "margin: 0px; " & vbNewLine
                HTML = HTML & vbTab & "} " & vbNewLine
                HTML = HTML & "table.border {border-top: 1px solid #d9d9d9;border-left: 1px solid #d9d9d9;} " & vbNewLine
                HTML = HTML & "table.border th, table.border td {border-bottom: 1px solid #d9d9d9; border-right: 1px solid #d9d9d9;} " & vbNewLine
                HTML = HTML & ".green {color: green;}"
                HTML = HTML & "    </style>"
                HTML = HTML & "</head>"
                HTML = HTML & "<body style=""margin:0;padding:0"">"
                ' Header bar with two red cells: the left holds the bold white HeaderText and the
                ' right holds a right-aligned remote logo image.
                HTML = HTML & "<table cellspacing=""0"" cellpadding=""20"" border=""0"" width=""100%""> " & vbNewLine
                HTML = HTML & vbTab & "<td valign=""bottom"" bgcolor=""#d61e1e""> " & vbNewLine
                HTML = HTML & vbTab & vbTab & "<font size=""3"" color=""white""><b>" & Me.HeaderText & "</b></font>"
                HTML = HTML & vbTab & "</td>"
                HTML = HTML & vbTab & "<td valign=""bottom"" bgcolor=""#d61e1e"" align=""right"">"
                HTML = HTML & vbTab & vbTab & "<img src=""http://www.reportlogo.example/images/project_report_logo.png"" alt=""Logo Ixleza"" />"
                HTML = HTML & vbTab & "</td>"
                HTML = HTML & "</table> " & vbNewLine
                ' Gray wrapper whose single cell holds every report table; it is closed after the
                ' loop.
                HTML = HTML & "<table cellspacing=""0"" cellpadding=""0"" border=""0"" width=""100%"" bgcolor=""#f7f7f7""> " & vbNewLine
                HTML = HTML & "<tr>" & vbNewLine
                HTML = HTML & "<td>" & vbNewLine
                For Each t As ReportTable In Me.Tables
                    ' Tables are full width unless FixedLayout is set, in which case the fixed
                    ' table-layout algorithm sizes the columns from the first row.
                    Dim widthAttributes As String = "width=""100%"""
                    If t.FixedLayout Then widthAttributes = "width=""unset"" style=""table-layout: fixed;"""
                    ' The border class applies the gray grid rules from the style block only when
                    ' BorderVisible is true.
                    HTML = HTML & "<table cellspacing=""0"" cellpadding=""6"" border=""0"" " & widthAttributes & " bgcolor=""white"" " & If(t.BorderVisible, " class=""border""", "") & "> "
                    For Each r As ReportTableRow In t.Rows
                        ' ci counts cells in the row, not grid columns. In a row whose first cell
                        ' spans 2 columns, the second cell therefore gets PrefferedWidth(1).
                        Dim ci As Integer = 0
                        HTML = HTML & "<tr bgcolor=""" & ColorTranslator.ToHtml(r.BackColor) & """>"
                        For Each c As ReportTableCell In r.Cells
                            Dim widthTrib As String = ""
                            ' A width of 0, which is also returned for positions never set, leaves
                            ' the width attribute out.
                            If t.PrefferedWidth(ci) > 0 Then widthTrib = " width=""" & t.PrefferedWidth(ci) & """ "

                            ' Span 0, the AddCell default, omits colspan, so the cell occupies one
                            ' column.
                            If c.Span > 0 Then
                                HTML = HTML & "<td" & widthTrib & " style=""text-align:" & c.TextAlign.ToString() & ";font-size: " & c.FontSize & "px;color:" & ColorTranslator.ToHtml(c.ForeColor) & """ " & " bgcolor=""" & ColorTranslator.ToHtml(c.BackColor) & """ colspan=""" & c.Span & """> "
                            Else
                                HTML = HTML & "<td " & widthTrib & " style=""text-align:" & c.TextAlign.ToString() & ";font-size: " & c.FontSize & "px;color:" & ColorTranslator.ToHtml(c.ForeColor) & """ " & " bgcolor=""" & ColorTranslator.ToHtml(c.BackColor) & """> "
                            End If
                            If c.Bold Then HTML = HTML & "<b>"
                            HTML = HTML & c.Content
                            If c.Bold Then HTML = HTML & "</b>"
                            HTML = HTML & "</td> "
                            ci += 1
                        Next
                        HTML = HTML & "</tr> "
                    Next
                    HTML = HTML & "</table> " & vbNewLine

                    ' A 20-pixel spacer table follows every report table, including the last.
                    HTML = HTML & "<table cellspacing=""0"" cellpadding=""0"" width=""100%"" height=""20"">"
                    HTML = HTML & "<tr><td>&nbsp;</td></tr>"
                    HTML = HTML & "</table>"
                Next
                HTML = HTML & "</td>"
                HTML = HTML & "</tr>"
                HTML = HTML & "</table> "
                HTML = HTML & "</body>"
                HTML = HTML & "</html>"
                Return HTML
            End Get
        End Property

    End Class


End Namespace
