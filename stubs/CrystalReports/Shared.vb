' Stand-in for the Crystal Reports runtime (not the vendor's code): the option types of
' CrystalDecisions.Shared that the program sets. They carry values only.
Namespace CrystalDecisions.Shared
    Public Enum OpenReportMethod
        OpenReportByDefault = 0
    End Enum

    Public Enum ExportFormatType
        Text = 1
    End Enum

    Public Enum PaperSize
        DefaultPaperSize = 0
    End Enum

    Public Enum PaperSource
        Auto = 0
    End Enum

    Public Enum PrinterDuplex
        [Default] = 0
        Vertical = 2
        Horizontal = 3
    End Enum

    Public Structure PageMargins
        Public leftMargin As Integer
        Public rightMargin As Integer
        Public topMargin As Integer
        Public bottomMargin As Integer
    End Structure

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class
End Namespace
