' Stand-in for the Infragistics library (not the vendor's code): a Windows Forms NumericUpDown with
' the editor's names for its limits. Value stays the NumericUpDown's Decimal.
Namespace Infragistics.Win.UltraWinEditors
    Public Class UltraNumericEditor
        Inherits NumericUpDown

        Public Property MaskInput As String
        Public Property PromptChar As Char
        Public Property SpinButtonDisplayStyle As ButtonDisplayStyle

        Public Property MaxValue As Object
            Get
                Return Me.Maximum
            End Get
            Set(value As Object)
                Me.Maximum = CDec(value)
            End Set
        End Property

        Public Property MinValue As Object
            Get
                Return Me.Minimum
            End Get
            Set(value As Object)
                Me.Minimum = CDec(value)
            End Set
        End Property
    End Class
End Namespace
