Imports System.Windows.Forms

' Stand-in for the Crystal Reports viewer (not the vendor's code): a read-only text box that shows
' the text export of the report set as ReportSource.
Namespace CrystalDecisions.Windows.Forms
    Public Enum ToolPanelViewType
        None = 0
    End Enum

    Public Class CrystalReportViewer
        Inherits TextBox

        Private iReportSource As Object

        Public Property ToolPanelView As ToolPanelViewType

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            ScrollBars = ScrollBars.Both
        End Sub

        Public Property ReportSource As Object
            Get
                Return iReportSource
            End Get
            Set(value As Object)
                iReportSource = value
                Dim report = TryCast(value, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                If report Is Nothing Then
                    Text = ""
                Else
                    Text = New IO.StreamReader(report.ExportToStream(CrystalDecisions.Shared.ExportFormatType.Text), System.Text.Encoding.GetEncoding(1250)).ReadToEnd
                End If
            End Set
        End Property
    End Class
End Namespace
