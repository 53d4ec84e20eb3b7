Namespace Core
''' <summary>
''' The preview window of a report: the report viewer over the whole window.
''' </summary>
Public Class FrmPreview
    Inherits Form

    Public ReadOnly Property CrystalReportViewer1 As New CrystalDecisions.Windows.Forms.CrystalReportViewer With {.Dock = DockStyle.Fill}

    Public Sub New()
        Size = New Size(900, 700)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(CrystalReportViewer1)
    End Sub
End Class
End Namespace
