' Stand-in for the Infragistics library (not the vendor's code): a Windows Forms CheckBox that the
' designer may put in BeginInit/EndInit.
Namespace Infragistics.Win.UltraWinEditors
    Public Class UltraCheckEditor
        Inherits CheckBox
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
