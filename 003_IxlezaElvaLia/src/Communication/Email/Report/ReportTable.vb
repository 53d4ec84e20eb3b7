' Holds one report table: its rows in order, the layout flags read by Report.HTMLContent, and
' optional pixel widths per cell position kept in a sorted map. AddRow appends a new row and
' returns it for the caller to fill.
Namespace Communication.Email.Report
    Public Class ReportTable
        Public Property Columns As Integer = 1
        Public Property Rows As List(Of ReportTableRow) = New List(Of ReportTableRow)
        Private ColWidth As New SortedList(Of Integer, Integer)

        Public Sub New(Columns As Integer)
            Me.Columns = Columns
        End Sub

        Public Function AddRow() As ReportTableRow
            Dim Rt As New ReportTableRow
            Me.Rows.Add(Rt)
            Return Rt

        End Function

        ''' <summary>
        ''' Default indexed property, so t(2) = 150 sets the width for cell position 2; reading an
        ''' unset position returns 0.
        ''' </summary>
        Default Public Property PrefferedWidth(ByVal ColIndex As Integer) As Integer
            Get
                If Me.ColWidth.ContainsKey(ColIndex) Then
                    Return ColWidth.Item(ColIndex)
                Else
                    Return 0
                End If
            End Get
            Set
                If Me.ColWidth.ContainsKey(ColIndex) Then
                    Me.ColWidth.Item(ColIndex) = Value
                Else
                    Me.ColWidth.Add(ColIndex, Value)
                End If
            End Set
        End Property

        Public Property FixedLayout As Boolean = False

        Public Property BorderVisible As Boolean = True

    End Class


End Namespace
