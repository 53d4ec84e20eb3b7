' Holds label printing settings whose unset values can be filled from a parent instance, so one
' level can inherit what it leaves open. The unset values are _NA, a report ID of -1 and an empty
' printer.
Namespace Transportation
 Public Class FirstPackingLabelInfo
    Public Enum Boolean3State
        _NA = -1
        _False = 0
        _True = 1
    End Enum
    Public Property Enabled As Boolean3State
    Public Property PrintReportID As Integer
    Public Property VirtualPrinter As String

    Public Sub New()
        Me.Enabled = FirstPackingLabelInfo.Boolean3State._NA
        Me.PrintReportID = -1
        Me.VirtualPrinter = ""
    End Sub
    Public Sub New(ByVal Enabled As FirstPackingLabelInfo.Boolean3State, ByVal PrintReportID As Integer, ByVal VirtualPrinter As String)
        Me.Enabled = FirstPackingLabelInfo.Boolean3State._NA
        Me.PrintReportID = -1
        Me.VirtualPrinter = ""
        Me.Enabled = Enabled
        Me.PrintReportID = PrintReportID
        Me.VirtualPrinter = VirtualPrinter
    End Sub
    Public Sub New(ByVal Enabled As FirstPackingLabelInfo.Boolean3State, ByVal PrintReportID As Integer, ByVal VirtualPrinter As String, ByVal ParentSettings As FirstPackingLabelInfo)
        Me.Enabled = FirstPackingLabelInfo.Boolean3State._NA
        Me.PrintReportID = -1
        Me.VirtualPrinter = ""
        ' Each value falls back to the parent on its own: _NA, an ID of zero or less, or a blank
        ' or whitespace printer takes the parent's value. So (_NA, 0, " ") over a parent of
        ' (_True, 5, "P1") gives (_True, 5, "P1").
        Me.Enabled = If(Enabled = FirstPackingLabelInfo.Boolean3State._NA, ParentSettings.Enabled, Enabled)
        Me.PrintReportID = If(PrintReportID <= 0, ParentSettings.PrintReportID, PrintReportID)
        Me.VirtualPrinter = If(VirtualPrinter.Trim.Length = 0, ParentSettings.VirtualPrinter, VirtualPrinter)
    End Sub
    Public Sub New(ByVal ParentSettings As FirstPackingLabelInfo)
        Me.Enabled = FirstPackingLabelInfo.Boolean3State._NA
        Me.PrintReportID = -1
        Me.VirtualPrinter = ""
        ' All three values are copied as they are, including any _NA or -1 that the parent itself
        ' holds.
        Me.Enabled = ParentSettings.Enabled
        Me.PrintReportID = ParentSettings.PrintReportID
        Me.VirtualPrinter = ParentSettings.VirtualPrinter
    End Sub
End Class
End Namespace
